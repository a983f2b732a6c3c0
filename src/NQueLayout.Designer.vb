<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NQueLayout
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
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TxbR01 = New System.Windows.Forms.TextBox()
        Me.TxbR02 = New System.Windows.Forms.TextBox()
        Me.TxbR03 = New System.Windows.Forms.TextBox()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.TxbR01)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Order (R01)"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.TxbR02)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Transaccion (R02)"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.TxbR03)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Encabezado (R03)"
        '
        'TxbR01
        '
        Me.TxbR01.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxbR01.Multiline = True
        Me.TxbR01.Name = "TxbR01"
        Me.TxbR01.ReadOnly = True
        Me.TxbR01.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TxbR01.WordWrap = False
        '
        'TxbR02
        '
        Me.TxbR02.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxbR02.Multiline = True
        Me.TxbR02.Name = "TxbR02"
        Me.TxbR02.ReadOnly = True
        Me.TxbR02.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TxbR02.WordWrap = False
        '
        'TxbR03
        '
        Me.TxbR03.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxbR03.Multiline = True
        Me.TxbR03.Name = "TxbR03"
        Me.TxbR03.ReadOnly = True
        Me.TxbR03.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TxbR03.WordWrap = False
        '
        'NQueLayout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 600)
        Me.Controls.Add(Me.TabControl1)
        Me.Font = New System.Drawing.Font("Consolas", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "NQueLayout"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Layout Record"
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TxbR01 As System.Windows.Forms.TextBox
    Friend WithEvents TxbR02 As System.Windows.Forms.TextBox
    Friend WithEvents TxbR03 As System.Windows.Forms.TextBox

End Class
