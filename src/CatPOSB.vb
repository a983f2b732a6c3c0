Public Class CatPOSB
    Inherits Form
End Class
