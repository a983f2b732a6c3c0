<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CatPOSB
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
        Me.CboTabla = New System.Windows.Forms.ComboBox()
        Me.LblNombreEmpresa = New System.Windows.Forms.Label()
        Me.LblTipoCambio = New System.Windows.Forms.Label()
        Me.DgvPOSB = New System.Windows.Forms.DataGridView()
        CType(Me.DgvPOSB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CboTabla
        '
        Me.CboTabla.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboTabla.Location = New System.Drawing.Point(12, 12)
        Me.CboTabla.Name = "CboTabla"
        Me.CboTabla.Size = New System.Drawing.Size(160, 21)
        Me.CboTabla.TabIndex = 0
        '
        'LblNombreEmpresa
        '
        Me.LblNombreEmpresa.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblNombreEmpresa.Location = New System.Drawing.Point(185, 12)
        Me.LblNombreEmpresa.Name = "LblNombreEmpresa"
        Me.LblNombreEmpresa.Size = New System.Drawing.Size(300, 21)
        Me.LblNombreEmpresa.TabIndex = 1
        Me.LblNombreEmpresa.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblTipoCambio
        '
        Me.LblTipoCambio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblTipoCambio.Location = New System.Drawing.Point(495, 12)
        Me.LblTipoCambio.Name = "LblTipoCambio"
        Me.LblTipoCambio.Size = New System.Drawing.Size(200, 21)
        Me.LblTipoCambio.TabIndex = 2
        Me.LblTipoCambio.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DgvPOSB
        '
        Me.DgvPOSB.AllowUserToAddRows = False
        Me.DgvPOSB.AllowUserToDeleteRows = False
        Me.DgvPOSB.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DgvPOSB.Location = New System.Drawing.Point(12, 42)
        Me.DgvPOSB.Name = "DgvPOSB"
        Me.DgvPOSB.ReadOnly = True
        Me.DgvPOSB.RowHeadersVisible = False
        Me.DgvPOSB.Size = New System.Drawing.Size(860, 507)
        Me.DgvPOSB.TabIndex = 3
        '
        'CatPOSB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 561)
        Me.Controls.Add(Me.DgvPOSB)
        Me.Controls.Add(Me.LblTipoCambio)
        Me.Controls.Add(Me.LblNombreEmpresa)
        Me.Controls.Add(Me.CboTabla)
        Me.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "CatPOSB"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cat PosB"
        CType(Me.DgvPOSB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CboTabla As System.Windows.Forms.ComboBox
    Friend WithEvents LblNombreEmpresa As System.Windows.Forms.Label
    Friend WithEvents LblTipoCambio As System.Windows.Forms.Label
    Friend WithEvents DgvPOSB As System.Windows.Forms.DataGridView

End Class
