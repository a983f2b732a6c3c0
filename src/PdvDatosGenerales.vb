''' <summary>
''' Plain container of six auto-implemented String properties that any caller can set, with no
''' validation or behavior.
''' </summary>
Public Class PdvDatosGenerales
    Public Property nombreEmpresa As String
    Public Property domicilioEmpresa As String
    Public Property coloniaEmpresa As String
    Public Property ciudadEmpresa As String
    Public Property rfcEmpresa As String
    Public Property nombreComercial As String

End Class
