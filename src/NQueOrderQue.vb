Public Class NQueOrderQue
    Inherits Form
End Class
