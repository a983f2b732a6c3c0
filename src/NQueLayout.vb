Public Class NQueLayout
    Inherits Form
End Class
