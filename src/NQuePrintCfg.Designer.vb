<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NQuePrintCfg
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxbPrnCfg = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxbPrnPort = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxbPrnTCPIP = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxbPrnTCPPort = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxbPrnBaud = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxbPrnPari = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxbPrnStop = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxbPrnData = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxbPrnConnStr = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxbPrnTerminal = New System.Windows.Forms.TextBox()
        Me.BtnGuardar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Cfg"
        '
        'TxbPrnCfg
        '
        Me.TxbPrnCfg.Location = New System.Drawing.Point(98, 12)
        Me.TxbPrnCfg.Name = "TxbPrnCfg"
        Me.TxbPrnCfg.Size = New System.Drawing.Size(300, 20)
        Me.TxbPrnCfg.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Port"
        '
        'TxbPrnPort
        '
        Me.TxbPrnPort.Location = New System.Drawing.Point(98, 38)
        Me.TxbPrnPort.Name = "TxbPrnPort"
        Me.TxbPrnPort.Size = New System.Drawing.Size(300, 20)
        Me.TxbPrnPort.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 15)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "TCP IP"
        '
        'TxbPrnTCPIP
        '
        Me.TxbPrnTCPIP.Location = New System.Drawing.Point(98, 64)
        Me.TxbPrnTCPIP.Name = "TxbPrnTCPIP"
        Me.TxbPrnTCPIP.Size = New System.Drawing.Size(300, 20)
        Me.TxbPrnTCPIP.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 93)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 15)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "TCP Port"
        '
        'TxbPrnTCPPort
        '
        Me.TxbPrnTCPPort.Location = New System.Drawing.Point(98, 90)
        Me.TxbPrnTCPPort.Name = "TxbPrnTCPPort"
        Me.TxbPrnTCPPort.Size = New System.Drawing.Size(300, 20)
        Me.TxbPrnTCPPort.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 119)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 15)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Baud"
        '
        'TxbPrnBaud
        '
        Me.TxbPrnBaud.Location = New System.Drawing.Point(98, 116)
        Me.TxbPrnBaud.Name = "TxbPrnBaud"
        Me.TxbPrnBaud.Size = New System.Drawing.Size(300, 20)
        Me.TxbPrnBaud.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 145)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 15)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Paridad"
        '
        'TxbPrnPari
        '
        Me.TxbPrnPari.Location = New System.Drawing.Point(98, 142)
        Me.TxbPrnPari.Name = "TxbPrnPari"
        Me.TxbPrnPari.Size = New System.Drawing.Size(300, 20)
        Me.TxbPrnPari.TabIndex = 11
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(12, 171)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 15)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Stop"
        '
        'TxbPrnStop
        '
        Me.TxbPrnStop.Location = New System.Drawing.Point(98, 168)
        Me.TxbPrnStop.Name = "TxbPrnStop"
        Me.TxbPrnStop.Size = New System.Drawing.Size(300, 20)
        Me.TxbPrnStop.TabIndex = 13
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(12, 197)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 15)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Data"
        '
        'TxbPrnData
        '
        Me.TxbPrnData.Location = New System.Drawing.Point(98, 194)
        Me.TxbPrnData.Name = "TxbPrnData"
        Me.TxbPrnData.Size = New System.Drawing.Size(300, 20)
        Me.TxbPrnData.TabIndex = 15
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(12, 223)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 15)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "ConnStr"
        '
        'TxbPrnConnStr
        '
        Me.TxbPrnConnStr.Location = New System.Drawing.Point(98, 220)
        Me.TxbPrnConnStr.Name = "TxbPrnConnStr"
        Me.TxbPrnConnStr.Size = New System.Drawing.Size(300, 20)
        Me.TxbPrnConnStr.TabIndex = 17
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(12, 249)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 15)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "Terminal"
        '
        'TxbPrnTerminal
        '
        Me.TxbPrnTerminal.Location = New System.Drawing.Point(98, 246)
        Me.TxbPrnTerminal.Name = "TxbPrnTerminal"
        Me.TxbPrnTerminal.Size = New System.Drawing.Size(300, 20)
        Me.TxbPrnTerminal.TabIndex = 19
        '
        'BtnGuardar
        '
        Me.BtnGuardar.Location = New System.Drawing.Point(323, 272)
        Me.BtnGuardar.Name = "BtnGuardar"
        Me.BtnGuardar.Size = New System.Drawing.Size(75, 23)
        Me.BtnGuardar.TabIndex = 20
        Me.BtnGuardar.Text = "Guardar"
        Me.BtnGuardar.UseVisualStyleBackColor = True
        '
        'NQuePrintCfg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(410, 307)
        Me.Controls.Add(Me.BtnGuardar)
        Me.Controls.Add(Me.TxbPrnCfg)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxbPrnPort)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxbPrnTCPIP)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxbPrnTCPPort)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TxbPrnBaud)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TxbPrnPari)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TxbPrnStop)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TxbPrnData)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TxbPrnConnStr)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TxbPrnTerminal)
        Me.Controls.Add(Me.Label10)
        Me.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NQuePrintCfg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Impresor p/Notas"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxbPrnCfg As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxbPrnPort As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxbPrnTCPIP As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxbPrnTCPPort As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxbPrnBaud As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxbPrnPari As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxbPrnStop As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxbPrnData As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxbPrnConnStr As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxbPrnTerminal As System.Windows.Forms.TextBox
    Friend WithEvents BtnGuardar As System.Windows.Forms.Button

End Class
