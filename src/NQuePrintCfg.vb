Public Class NQuePrintCfg
    Inherits Form
End Class
