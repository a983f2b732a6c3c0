<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NPdvNotasPdv
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BtnCor = New System.Windows.Forms.Button()
        Me.ChkTrim = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CboSource = New System.Windows.Forms.ComboBox()
        Me.LblCountCta = New System.Windows.Forms.Label()
        Me.BtnPag = New System.Windows.Forms.Button()
        Me.BtnCdx = New System.Windows.Forms.Button()
        Me.BtnCta = New System.Windows.Forms.Button()
        Me.DgvCta = New System.Windows.Forms.DataGridView()
        Me.TxbR1 = New System.Windows.Forms.TextBox()
        Me.TxbCompFiltCta = New System.Windows.Forms.TextBox()
        Me.BtnCompCta = New System.Windows.Forms.Button()
        Me.TxbCompCta = New System.Windows.Forms.TextBox()
        Me.TxbQrySortCta = New System.Windows.Forms.TextBox()
        Me.BtnQryRecs = New System.Windows.Forms.Button()
        Me.TxbQryCta = New System.Windows.Forms.TextBox()
        Me.TxbQrySortCdx = New System.Windows.Forms.TextBox()
        Me.BtnQryCdx = New System.Windows.Forms.Button()
        Me.TxbQryCdx = New System.Windows.Forms.TextBox()
        Me.TxbR2 = New System.Windows.Forms.TextBox()
        Me.TxbCompFiltCdx = New System.Windows.Forms.TextBox()
        Me.BtnCompCdx = New System.Windows.Forms.Button()
        Me.TxbCompCdx = New System.Windows.Forms.TextBox()
        Me.LblCountCdx = New System.Windows.Forms.Label()
        Me.DgvCdx = New System.Windows.Forms.DataGridView()
        Me.DgvPag = New System.Windows.Forms.DataGridView()
        Me.TxbQrySortPag = New System.Windows.Forms.TextBox()
        Me.BtxQryPag = New System.Windows.Forms.Button()
        Me.TxbQryPag = New System.Windows.Forms.TextBox()
        Me.TxbR3 = New System.Windows.Forms.TextBox()
        Me.TxbCompFiltPag = New System.Windows.Forms.TextBox()
        Me.BtnCompPag = New System.Windows.Forms.Button()
        Me.TxbCompPag = New System.Windows.Forms.TextBox()
        Me.LblCountPag = New System.Windows.Forms.Label()
        Me.BtnVoid = New System.Windows.Forms.Button()
        Me.BgwLoad = New System.ComponentModel.BackgroundWorker()
        Me.Pb1 = New System.Windows.Forms.ProgressBar()
        Me.LblSta = New System.Windows.Forms.Label()
        Me.CboCta = New System.Windows.Forms.ComboBox()
        Me.CboCdx = New System.Windows.Forms.ComboBox()
        Me.CboPag = New System.Windows.Forms.ComboBox()
        Me.BtnF = New System.Windows.Forms.Button()
        Me.LblIva = New System.Windows.Forms.Label()
        Me.LblIvaSta = New System.Windows.Forms.Label()
        Me.LblFecVta = New System.Windows.Forms.Label()
        Me.ChkAutoC = New System.Windows.Forms.CheckBox()
        CType(Me.DgvCta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DgvCdx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DgvPag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtnCor
        '
        Me.BtnCor.Location = New System.Drawing.Point(358, 612)
        Me.BtnCor.Name = "BtnCor"
        Me.BtnCor.Size = New System.Drawing.Size(75, 40)
        Me.BtnCor.TabIndex = 25
        Me.BtnCor.Text = "Cor"
        Me.BtnCor.UseVisualStyleBackColor = True
        '
        'ChkTrim
        '
        Me.ChkTrim.AutoSize = True
        Me.ChkTrim.Location = New System.Drawing.Point(12, 635)
        Me.ChkTrim.Name = "ChkTrim"
        Me.ChkTrim.Size = New System.Drawing.Size(92, 17)
        Me.ChkTrim.TabIndex = 24
        Me.ChkTrim.Text = "TrimStrings"
        Me.ChkTrim.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Location = New System.Drawing.Point(751, 642)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(142, 15)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "0,0,0"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CboSource
        '
        Me.CboSource.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboSource.FormattingEnabled = True
        Me.CboSource.Items.AddRange(New Object() {"Temporal", "BDPdv", "BDPdv_BK"})
        Me.CboSource.Location = New System.Drawing.Point(11, 612)
        Me.CboSource.Name = "CboSource"
        Me.CboSource.Size = New System.Drawing.Size(87, 21)
        Me.CboSource.TabIndex = 22
        '
        'LblCountCta
        '
        Me.LblCountCta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblCountCta.Location = New System.Drawing.Point(837, 201)
        Me.LblCountCta.Name = "LblCountCta"
        Me.LblCountCta.Size = New System.Drawing.Size(55, 15)
        Me.LblCountCta.TabIndex = 21
        Me.LblCountCta.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtnPag
        '
        Me.BtnPag.Location = New System.Drawing.Point(259, 612)
        Me.BtnPag.Name = "BtnPag"
        Me.BtnPag.Size = New System.Drawing.Size(75, 40)
        Me.BtnPag.TabIndex = 20
        Me.BtnPag.Text = "Pag"
        Me.BtnPag.UseVisualStyleBackColor = True
        '
        'BtnCdx
        '
        Me.BtnCdx.Location = New System.Drawing.Point(182, 612)
        Me.BtnCdx.Name = "BtnCdx"
        Me.BtnCdx.Size = New System.Drawing.Size(75, 40)
        Me.BtnCdx.TabIndex = 19
        Me.BtnCdx.Text = "Cdx"
        Me.BtnCdx.UseVisualStyleBackColor = True
        '
        'BtnCta
        '
        Me.BtnCta.Location = New System.Drawing.Point(105, 612)
        Me.BtnCta.Name = "BtnCta"
        Me.BtnCta.Size = New System.Drawing.Size(75, 40)
        Me.BtnCta.TabIndex = 18
        Me.BtnCta.Text = "Cta"
        Me.BtnCta.UseVisualStyleBackColor = True
        '
        'DgvCta
        '
        Me.DgvCta.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvCta.Location = New System.Drawing.Point(11, 9)
        Me.DgvCta.Name = "DgvCta"
        Me.DgvCta.Size = New System.Drawing.Size(881, 193)
        Me.DgvCta.TabIndex = 17
        '
        'TxbR1
        '
        Me.TxbR1.Location = New System.Drawing.Point(357, 209)
        Me.TxbR1.Name = "TxbR1"
        Me.TxbR1.ReadOnly = True
        Me.TxbR1.Size = New System.Drawing.Size(75, 20)
        Me.TxbR1.TabIndex = 68
        Me.TxbR1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxbCompFiltCta
        '
        Me.TxbCompFiltCta.Location = New System.Drawing.Point(132, 209)
        Me.TxbCompFiltCta.Name = "TxbCompFiltCta"
        Me.TxbCompFiltCta.Size = New System.Drawing.Size(138, 20)
        Me.TxbCompFiltCta.TabIndex = 67
        Me.TxbCompFiltCta.Text = "PdvCta_Fol <> 0"
        '
        'BtnCompCta
        '
        Me.BtnCompCta.Location = New System.Drawing.Point(276, 207)
        Me.BtnCompCta.Name = "BtnCompCta"
        Me.BtnCompCta.Size = New System.Drawing.Size(75, 23)
        Me.BtnCompCta.TabIndex = 66
        Me.BtnCompCta.Text = "Compute"
        Me.BtnCompCta.UseVisualStyleBackColor = True
        '
        'TxbCompCta
        '
        Me.TxbCompCta.Location = New System.Drawing.Point(11, 209)
        Me.TxbCompCta.Name = "TxbCompCta"
        Me.TxbCompCta.Size = New System.Drawing.Size(114, 20)
        Me.TxbCompCta.TabIndex = 65
        Me.TxbCompCta.Text = "sum(PdvCta_Sub)"
        '
        'TxbQrySortCta
        '
        Me.TxbQrySortCta.Location = New System.Drawing.Point(624, 209)
        Me.TxbQrySortCta.Name = "TxbQrySortCta"
        Me.TxbQrySortCta.Size = New System.Drawing.Size(120, 20)
        Me.TxbQrySortCta.TabIndex = 78
        Me.TxbQrySortCta.Text = "PdvCta_Con ASC"
        '
        'BtnQryRecs
        '
        Me.BtnQryRecs.Location = New System.Drawing.Point(750, 207)
        Me.BtnQryRecs.Name = "BtnQryRecs"
        Me.BtnQryRecs.Size = New System.Drawing.Size(75, 23)
        Me.BtnQryRecs.TabIndex = 77
        Me.BtnQryRecs.Text = "Select"
        Me.BtnQryRecs.UseVisualStyleBackColor = True
        '
        'TxbQryCta
        '
        Me.TxbQryCta.Location = New System.Drawing.Point(438, 209)
        Me.TxbQryCta.Name = "TxbQryCta"
        Me.TxbQryCta.Size = New System.Drawing.Size(180, 20)
        Me.TxbQryCta.TabIndex = 76
        Me.TxbQryCta.Text = "PdvCta_Fol <> 0"
        '
        'TxbQrySortCdx
        '
        Me.TxbQrySortCdx.Location = New System.Drawing.Point(624, 443)
        Me.TxbQrySortCdx.Name = "TxbQrySortCdx"
        Me.TxbQrySortCdx.Size = New System.Drawing.Size(120, 20)
        Me.TxbQrySortCdx.TabIndex = 87
        '
        'BtnQryCdx
        '
        Me.BtnQryCdx.Location = New System.Drawing.Point(750, 441)
        Me.BtnQryCdx.Name = "BtnQryCdx"
        Me.BtnQryCdx.Size = New System.Drawing.Size(75, 23)
        Me.BtnQryCdx.TabIndex = 86
        Me.BtnQryCdx.Text = "Select"
        Me.BtnQryCdx.UseVisualStyleBackColor = True
        '
        'TxbQryCdx
        '
        Me.TxbQryCdx.Location = New System.Drawing.Point(438, 443)
        Me.TxbQryCdx.Name = "TxbQryCdx"
        Me.TxbQryCdx.Size = New System.Drawing.Size(180, 20)
        Me.TxbQryCdx.TabIndex = 85
        '
        'TxbR2
        '
        Me.TxbR2.Location = New System.Drawing.Point(357, 443)
        Me.TxbR2.Name = "TxbR2"
        Me.TxbR2.ReadOnly = True
        Me.TxbR2.Size = New System.Drawing.Size(75, 20)
        Me.TxbR2.TabIndex = 84
        Me.TxbR2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxbCompFiltCdx
        '
        Me.TxbCompFiltCdx.Location = New System.Drawing.Point(132, 443)
        Me.TxbCompFiltCdx.Name = "TxbCompFiltCdx"
        Me.TxbCompFiltCdx.Size = New System.Drawing.Size(138, 20)
        Me.TxbCompFiltCdx.TabIndex = 83
        Me.TxbCompFiltCdx.Text = "PdvCdx_Vod NOT LIKE 'V'"
        '
        'BtnCompCdx
        '
        Me.BtnCompCdx.Location = New System.Drawing.Point(276, 441)
        Me.BtnCompCdx.Name = "BtnCompCdx"
        Me.BtnCompCdx.Size = New System.Drawing.Size(75, 23)
        Me.BtnCompCdx.TabIndex = 82
        Me.BtnCompCdx.Text = "Compute"
        Me.BtnCompCdx.UseVisualStyleBackColor = True
        '
        'TxbCompCdx
        '
        Me.TxbCompCdx.Location = New System.Drawing.Point(11, 443)
        Me.TxbCompCdx.Name = "TxbCompCdx"
        Me.TxbCompCdx.Size = New System.Drawing.Size(114, 20)
        Me.TxbCompCdx.TabIndex = 81
        Me.TxbCompCdx.Text = "sum(PdvCdx_Sub)"
        '
        'LblCountCdx
        '
        Me.LblCountCdx.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblCountCdx.Location = New System.Drawing.Point(838, 435)
        Me.LblCountCdx.Name = "LblCountCdx"
        Me.LblCountCdx.Size = New System.Drawing.Size(55, 15)
        Me.LblCountCdx.TabIndex = 80
        Me.LblCountCdx.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DgvCdx
        '
        Me.DgvCdx.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvCdx.Location = New System.Drawing.Point(11, 243)
        Me.DgvCdx.Name = "DgvCdx"
        Me.DgvCdx.Size = New System.Drawing.Size(881, 193)
        Me.DgvCdx.TabIndex = 79
        '
        'DgvPag
        '
        Me.DgvPag.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvPag.Location = New System.Drawing.Point(11, 477)
        Me.DgvPag.Name = "DgvPag"
        Me.DgvPag.Size = New System.Drawing.Size(881, 102)
        Me.DgvPag.TabIndex = 88
        '
        'TxbQrySortPag
        '
        Me.TxbQrySortPag.Location = New System.Drawing.Point(625, 586)
        Me.TxbQrySortPag.Name = "TxbQrySortPag"
        Me.TxbQrySortPag.Size = New System.Drawing.Size(120, 20)
        Me.TxbQrySortPag.TabIndex = 96
        '
        'BtxQryPag
        '
        Me.BtxQryPag.Location = New System.Drawing.Point(751, 584)
        Me.BtxQryPag.Name = "BtxQryPag"
        Me.BtxQryPag.Size = New System.Drawing.Size(75, 23)
        Me.BtxQryPag.TabIndex = 95
        Me.BtxQryPag.Text = "Select"
        Me.BtxQryPag.UseVisualStyleBackColor = True
        '
        'TxbQryPag
        '
        Me.TxbQryPag.Location = New System.Drawing.Point(438, 586)
        Me.TxbQryPag.Name = "TxbQryPag"
        Me.TxbQryPag.Size = New System.Drawing.Size(181, 20)
        Me.TxbQryPag.TabIndex = 94
        '
        'TxbR3
        '
        Me.TxbR3.Location = New System.Drawing.Point(358, 586)
        Me.TxbR3.Name = "TxbR3"
        Me.TxbR3.ReadOnly = True
        Me.TxbR3.Size = New System.Drawing.Size(75, 20)
        Me.TxbR3.TabIndex = 93
        Me.TxbR3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxbCompFiltPag
        '
        Me.TxbCompFiltPag.Location = New System.Drawing.Point(133, 586)
        Me.TxbCompFiltPag.Name = "TxbCompFiltPag"
        Me.TxbCompFiltPag.Size = New System.Drawing.Size(138, 20)
        Me.TxbCompFiltPag.TabIndex = 92
        '
        'BtnCompPag
        '
        Me.BtnCompPag.Location = New System.Drawing.Point(277, 584)
        Me.BtnCompPag.Name = "BtnCompPag"
        Me.BtnCompPag.Size = New System.Drawing.Size(75, 23)
        Me.BtnCompPag.TabIndex = 91
        Me.BtnCompPag.Text = "Compute"
        Me.BtnCompPag.UseVisualStyleBackColor = True
        '
        'TxbCompPag
        '
        Me.TxbCompPag.Location = New System.Drawing.Point(12, 586)
        Me.TxbCompPag.Name = "TxbCompPag"
        Me.TxbCompPag.Size = New System.Drawing.Size(114, 20)
        Me.TxbCompPag.TabIndex = 90
        Me.TxbCompPag.Text = "sum(PdvPag_Imp)"
        '
        'LblCountPag
        '
        Me.LblCountPag.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblCountPag.Location = New System.Drawing.Point(837, 578)
        Me.LblCountPag.Name = "LblCountPag"
        Me.LblCountPag.Size = New System.Drawing.Size(55, 15)
        Me.LblCountPag.TabIndex = 89
        Me.LblCountPag.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtnVoid
        '
        Me.BtnVoid.Location = New System.Drawing.Point(439, 612)
        Me.BtnVoid.Name = "BtnVoid"
        Me.BtnVoid.Size = New System.Drawing.Size(75, 40)
        Me.BtnVoid.TabIndex = 97
        Me.BtnVoid.Text = "Void"
        Me.BtnVoid.UseVisualStyleBackColor = True
        '
        'BgwLoad
        '
        Me.BgwLoad.WorkerReportsProgress = True
        Me.BgwLoad.WorkerSupportsCancellation = True
        '
        'Pb1
        '
        Me.Pb1.Location = New System.Drawing.Point(11, 658)
        Me.Pb1.Name = "Pb1"
        Me.Pb1.Size = New System.Drawing.Size(882, 10)
        Me.Pb1.TabIndex = 98
        '
        'LblSta
        '
        Me.LblSta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblSta.Location = New System.Drawing.Point(618, 642)
        Me.LblSta.Name = "LblSta"
        Me.LblSta.Size = New System.Drawing.Size(126, 15)
        Me.LblSta.TabIndex = 99
        Me.LblSta.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CboCta
        '
        Me.CboCta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCta.FormattingEnabled = True
        Me.CboCta.Items.AddRange(New Object() {"*", "f", "t", "m", "d", "z", " "})
        Me.CboCta.Location = New System.Drawing.Point(851, 219)
        Me.CboCta.Name = "CboCta"
        Me.CboCta.Size = New System.Drawing.Size(41, 21)
        Me.CboCta.TabIndex = 100
        '
        'CboCdx
        '
        Me.CboCdx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCdx.FormattingEnabled = True
        Me.CboCdx.Items.AddRange(New Object() {"*", "d", "m", " "})
        Me.CboCdx.Location = New System.Drawing.Point(852, 453)
        Me.CboCdx.Name = "CboCdx"
        Me.CboCdx.Size = New System.Drawing.Size(41, 21)
        Me.CboCdx.TabIndex = 101
        '
        'CboPag
        '
        Me.CboPag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboPag.FormattingEnabled = True
        Me.CboPag.Items.AddRange(New Object() {"*", "d", "m", " "})
        Me.CboPag.Location = New System.Drawing.Point(852, 596)
        Me.CboPag.Name = "CboPag"
        Me.CboPag.Size = New System.Drawing.Size(41, 21)
        Me.CboPag.TabIndex = 102
        '
        'BtnF
        '
        Me.BtnF.Location = New System.Drawing.Point(537, 612)
        Me.BtnF.Name = "BtnF"
        Me.BtnF.Size = New System.Drawing.Size(75, 40)
        Me.BtnF.TabIndex = 103
        Me.BtnF.Text = "F"
        Me.BtnF.UseVisualStyleBackColor = True
        '
        'LblIva
        '
        Me.LblIva.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblIva.Location = New System.Drawing.Point(690, 626)
        Me.LblIva.Name = "LblIva"
        Me.LblIva.Size = New System.Drawing.Size(39, 15)
        Me.LblIva.TabIndex = 104
        Me.LblIva.Text = "16.00"
        Me.LblIva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblIvaSta
        '
        Me.LblIvaSta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblIvaSta.Location = New System.Drawing.Point(730, 626)
        Me.LblIvaSta.Name = "LblIvaSta"
        Me.LblIvaSta.Size = New System.Drawing.Size(14, 15)
        Me.LblIvaSta.TabIndex = 105
        Me.LblIvaSta.Text = "1"
        Me.LblIvaSta.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblFecVta
        '
        Me.LblFecVta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblFecVta.Location = New System.Drawing.Point(618, 626)
        Me.LblFecVta.Name = "LblFecVta"
        Me.LblFecVta.Size = New System.Drawing.Size(71, 15)
        Me.LblFecVta.TabIndex = 106
        Me.LblFecVta.Text = "2000-01-01"
        Me.LblFecVta.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ChkAutoC
        '
        Me.ChkAutoC.AutoSize = True
        Me.ChkAutoC.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkAutoC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkAutoC.Font = New System.Drawing.Font("Consolas", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkAutoC.Location = New System.Drawing.Point(866, 623)
        Me.ChkAutoC.Name = "ChkAutoC"
        Me.ChkAutoC.Size = New System.Drawing.Size(26, 14)
        Me.ChkAutoC.TabIndex = 165
        Me.ChkAutoC.Text = "C"
        Me.ChkAutoC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkAutoC.UseVisualStyleBackColor = True
        '
        'NPdvNotasPdv
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(904, 673)
        Me.Controls.Add(Me.LblFecVta)
        Me.Controls.Add(Me.LblIvaSta)
        Me.Controls.Add(Me.LblIva)
        Me.Controls.Add(Me.BtnF)
        Me.Controls.Add(Me.CboPag)
        Me.Controls.Add(Me.CboCdx)
        Me.Controls.Add(Me.CboCta)
        Me.Controls.Add(Me.LblSta)
        Me.Controls.Add(Me.Pb1)
        Me.Controls.Add(Me.BtnVoid)
        Me.Controls.Add(Me.TxbQrySortPag)
        Me.Controls.Add(Me.BtxQryPag)
        Me.Controls.Add(Me.TxbQryPag)
        Me.Controls.Add(Me.TxbR3)
        Me.Controls.Add(Me.TxbCompFiltPag)
        Me.Controls.Add(Me.BtnCompPag)
        Me.Controls.Add(Me.TxbCompPag)
        Me.Controls.Add(Me.LblCountPag)
        Me.Controls.Add(Me.DgvPag)
        Me.Controls.Add(Me.TxbQrySortCdx)
        Me.Controls.Add(Me.BtnQryCdx)
        Me.Controls.Add(Me.TxbQryCdx)
        Me.Controls.Add(Me.TxbR2)
        Me.Controls.Add(Me.TxbCompFiltCdx)
        Me.Controls.Add(Me.BtnCompCdx)
        Me.Controls.Add(Me.TxbCompCdx)
        Me.Controls.Add(Me.LblCountCdx)
        Me.Controls.Add(Me.DgvCdx)
        Me.Controls.Add(Me.TxbQrySortCta)
        Me.Controls.Add(Me.BtnQryRecs)
        Me.Controls.Add(Me.TxbQryCta)
        Me.Controls.Add(Me.TxbR1)
        Me.Controls.Add(Me.TxbCompFiltCta)
        Me.Controls.Add(Me.BtnCompCta)
        Me.Controls.Add(Me.TxbCompCta)
        Me.Controls.Add(Me.BtnCor)
        Me.Controls.Add(Me.ChkTrim)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CboSource)
        Me.Controls.Add(Me.LblCountCta)
        Me.Controls.Add(Me.BtnPag)
        Me.Controls.Add(Me.BtnCdx)
        Me.Controls.Add(Me.BtnCta)
        Me.Controls.Add(Me.DgvCta)
        Me.Controls.Add(Me.ChkAutoC)
        Me.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NPdvNotasPdv"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "NPdvNotas"
        CType(Me.DgvCta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DgvCdx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DgvPag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtnCor As System.Windows.Forms.Button
    Friend WithEvents ChkTrim As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CboSource As System.Windows.Forms.ComboBox
    Friend WithEvents LblCountCta As System.Windows.Forms.Label
    Friend WithEvents BtnPag As System.Windows.Forms.Button
    Friend WithEvents BtnCdx As System.Windows.Forms.Button
    Friend WithEvents BtnCta As System.Windows.Forms.Button
    Friend WithEvents DgvCta As System.Windows.Forms.DataGridView
    Friend WithEvents TxbR1 As System.Windows.Forms.TextBox
    Friend WithEvents TxbCompFiltCta As System.Windows.Forms.TextBox
    Friend WithEvents BtnCompCta As System.Windows.Forms.Button
    Friend WithEvents TxbCompCta As System.Windows.Forms.TextBox
    Friend WithEvents TxbQrySortCta As System.Windows.Forms.TextBox
    Friend WithEvents BtnQryRecs As System.Windows.Forms.Button
    Friend WithEvents TxbQryCta As System.Windows.Forms.TextBox
    Friend WithEvents TxbQrySortCdx As System.Windows.Forms.TextBox
    Friend WithEvents BtnQryCdx As System.Windows.Forms.Button
    Friend WithEvents TxbQryCdx As System.Windows.Forms.TextBox
    Friend WithEvents TxbR2 As System.Windows.Forms.TextBox
    Friend WithEvents TxbCompFiltCdx As System.Windows.Forms.TextBox
    Friend WithEvents BtnCompCdx As System.Windows.Forms.Button
    Friend WithEvents TxbCompCdx As System.Windows.Forms.TextBox
    Friend WithEvents LblCountCdx As System.Windows.Forms.Label
    Friend WithEvents DgvCdx As System.Windows.Forms.DataGridView
    Friend WithEvents DgvPag As System.Windows.Forms.DataGridView
    Friend WithEvents TxbQrySortPag As System.Windows.Forms.TextBox
    Friend WithEvents BtxQryPag As System.Windows.Forms.Button
    Friend WithEvents TxbQryPag As System.Windows.Forms.TextBox
    Friend WithEvents TxbR3 As System.Windows.Forms.TextBox
    Friend WithEvents TxbCompFiltPag As System.Windows.Forms.TextBox
    Friend WithEvents BtnCompPag As System.Windows.Forms.Button
    Friend WithEvents TxbCompPag As System.Windows.Forms.TextBox
    Friend WithEvents LblCountPag As System.Windows.Forms.Label
    Friend WithEvents BtnVoid As System.Windows.Forms.Button
    Friend WithEvents BgwLoad As System.ComponentModel.BackgroundWorker
    Friend WithEvents Pb1 As System.Windows.Forms.ProgressBar
    Friend WithEvents LblSta As System.Windows.Forms.Label
    Friend WithEvents CboCta As System.Windows.Forms.ComboBox
    Friend WithEvents CboCdx As System.Windows.Forms.ComboBox
    Friend WithEvents CboPag As System.Windows.Forms.ComboBox
    Friend WithEvents BtnF As System.Windows.Forms.Button
    Friend WithEvents LblIva As System.Windows.Forms.Label
    Friend WithEvents LblIvaSta As System.Windows.Forms.Label
    Friend WithEvents LblFecVta As System.Windows.Forms.Label
    Friend WithEvents ChkAutoC As System.Windows.Forms.CheckBox
End Class
