Public Class FrmDates
    Inherits Form
End Class
