<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NQueOrderQue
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
        Me.LstOrderQ = New System.Windows.Forms.ListBox()
        Me.TxbChk = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'LstOrderQ
        '
        Me.LstOrderQ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LstOrderQ.HorizontalScrollbar = True
        Me.LstOrderQ.IntegralHeight = False
        Me.LstOrderQ.Location = New System.Drawing.Point(12, 12)
        Me.LstOrderQ.Name = "LstOrderQ"
        Me.LstOrderQ.Size = New System.Drawing.Size(960, 470)
        Me.LstOrderQ.TabIndex = 0
        '
        'TxbChk
        '
        Me.TxbChk.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxbChk.Location = New System.Drawing.Point(12, 490)
        Me.TxbChk.Multiline = True
        Me.TxbChk.Name = "TxbChk"
        Me.TxbChk.ReadOnly = True
        Me.TxbChk.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxbChk.Size = New System.Drawing.Size(960, 59)
        Me.TxbChk.TabIndex = 1
        '
        'NQueOrderQue
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 561)
        Me.Controls.Add(Me.TxbChk)
        Me.Controls.Add(Me.LstOrderQ)
        Me.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "NQueOrderQue"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "OrderQue"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LstOrderQ As System.Windows.Forms.ListBox
    Friend WithEvents TxbChk As System.Windows.Forms.TextBox

End Class
