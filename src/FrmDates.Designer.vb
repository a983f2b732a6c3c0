<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmDates
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DtpInicial = New System.Windows.Forms.DateTimePicker()
        Me.DtpFinal = New System.Windows.Forms.DateTimePicker()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 18)
        Me.Label1.Text = "Fecha Inicial"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 50)
        Me.Label2.Text = "Fecha Final"
        '
        'DtpInicial
        '
        Me.DtpInicial.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpInicial.CustomFormat = "yyyy/MM/dd"
        Me.DtpInicial.Location = New System.Drawing.Point(100, 14)
        Me.DtpInicial.Size = New System.Drawing.Size(120, 20)
        '
        'DtpFinal
        '
        Me.DtpFinal.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFinal.CustomFormat = "yyyy/MM/dd"
        Me.DtpFinal.Location = New System.Drawing.Point(100, 46)
        Me.DtpFinal.Size = New System.Drawing.Size(120, 20)
        '
        'BtnOk
        '
        Me.BtnOk.Location = New System.Drawing.Point(40, 84)
        Me.BtnOk.Size = New System.Drawing.Size(75, 26)
        Me.BtnOk.Text = "OK"
        '
        'BtnCancel
        '
        Me.BtnCancel.Location = New System.Drawing.Point(130, 84)
        Me.BtnCancel.Size = New System.Drawing.Size(75, 26)
        Me.BtnCancel.Text = "Cancel"
        '
        'FrmDates
        '
        Me.AcceptButton = Me.BtnOk
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(240, 124)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.DtpInicial)
        Me.Controls.Add(Me.DtpFinal)
        Me.Controls.Add(Me.BtnOk)
        Me.Controls.Add(Me.BtnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Rango de Fechas"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DtpInicial As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpFinal As System.Windows.Forms.DateTimePicker
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
End Class
