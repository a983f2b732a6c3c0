Partial Class SncToSft
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.TxbServerName = New System.Windows.Forms.TextBox
        Me.ChkLocal = New System.Windows.Forms.CheckBox
        Me.CboOrder = New System.Windows.Forms.ComboBox
        Me.ChkBK = New System.Windows.Forms.CheckBox
        Me.BtnLeeOrd = New System.Windows.Forms.Button
        Me.DtpOrder = New System.Windows.Forms.DateTimePicker
        Me.LblTimeReadOrder = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.LblOrdVtaAnt = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.LblOrdCorrec = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.LblOrdCancel = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.Label75 = New System.Windows.Forms.Label
        Me.Lbl9 = New System.Windows.Forms.Label
        Me.Lbl99 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.Lbl96 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Lbl91 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Lbl93 = New System.Windows.Forms.Label
        Me.Lbl92 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Lbl98 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Lbl97 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Lbl95 = New System.Windows.Forms.Label
        Me.Lbl94 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.LblOrdPromCta = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.LblOrdPromP = New System.Windows.Forms.Label
        Me.LblOrdPromC = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.LblOrdCtas = New System.Windows.Forms.Label
        Me.lbl = New System.Windows.Forms.Label
        Me.LblOrdPlus = New System.Windows.Forms.Label
        Me.LblOrdClientes = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.LblOrdAbierto = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.LblOrdPropinas = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.LblOrdCambio = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.LblOrdVtaT = New System.Windows.Forms.Label
        Me.LblOrdIva = New System.Windows.Forms.Label
        Me.LblOrdSubT = New System.Windows.Forms.Label
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.BtnNque = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TxbSQLPdv = New System.Windows.Forms.TextBox
        Me.TxbSQLPass = New System.Windows.Forms.TextBox
        Me.TxbSQLUser = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.LblPdvAbierto = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.LblPdvPropinas = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.LblPdvCambio = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.LblPdvVtaT = New System.Windows.Forms.Label
        Me.LblPdvIva = New System.Windows.Forms.Label
        Me.LblPdvSubT = New System.Windows.Forms.Label
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.LblPdvVtaAnt = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.LblPdvPromCta = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.LblPdvPromP = New System.Windows.Forms.Label
        Me.LblPdvPromC = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.LblPdvCtas = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.LblPdvPlus = New System.Windows.Forms.Label
        Me.LblPdvClientes = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.LblPdvCorrec = New System.Windows.Forms.Label
        Me.Label54 = New System.Windows.Forms.Label
        Me.LblPdvCancel = New System.Windows.Forms.Label
        Me.Label56 = New System.Windows.Forms.Label
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.CashPaymentLabel = New System.Windows.Forms.Label
        Me.Pay99Label = New System.Windows.Forms.Label
        Me.Label58 = New System.Windows.Forms.Label
        Me.Label59 = New System.Windows.Forms.Label
        Me.Pay96Label = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.Pay91Label = New System.Windows.Forms.Label
        Me.Label63 = New System.Windows.Forms.Label
        Me.Pay93Label = New System.Windows.Forms.Label
        Me.Pay92Label = New System.Windows.Forms.Label
        Me.Label66 = New System.Windows.Forms.Label
        Me.Pay98Label = New System.Windows.Forms.Label
        Me.Label68 = New System.Windows.Forms.Label
        Me.Pay97Label = New System.Windows.Forms.Label
        Me.Label70 = New System.Windows.Forms.Label
        Me.Pay95Label = New System.Windows.Forms.Label
        Me.Pay94Label = New System.Windows.Forms.Label
        Me.Label73 = New System.Windows.Forms.Label
        Me.Label74 = New System.Windows.Forms.Label
        Me.BtnConvert = New System.Windows.Forms.Button
        Me.BtnSave = New System.Windows.Forms.Button
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar
        Me.BgwQueToSQL = New System.ComponentModel.BackgroundWorker
        Me.ChkSQLDbBk = New System.Windows.Forms.CheckBox
        Me.BtnPdv = New System.Windows.Forms.Button
        Me.CboMetod = New System.Windows.Forms.ComboBox
        Me.LblStep = New System.Windows.Forms.Label
        Me.LblStat = New System.Windows.Forms.Label
        Me.BtnBackupDB = New System.Windows.Forms.Button
        Me.BtnRead = New System.Windows.Forms.Button
        Me.CboSource = New System.Windows.Forms.ComboBox
        Me.ChkAutoSave = New System.Windows.Forms.CheckBox
        Me.BgwReadSQL = New System.ComponentModel.BackgroundWorker
        Me.BgwBackup = New System.ComponentModel.BackgroundWorker
        Me.BgwSave = New System.ComponentModel.BackgroundWorker
        Me.BtnRestore = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.ChkIvaNoInc = New System.Windows.Forms.CheckBox
        Me.TxbPctIva = New System.Windows.Forms.TextBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.TxbServerName)
        Me.GroupBox4.Controls.Add(Me.ChkLocal)
        Me.GroupBox4.Controls.Add(Me.CboOrder)
        Me.GroupBox4.Controls.Add(Me.ChkBK)
        Me.GroupBox4.Controls.Add(Me.BtnLeeOrd)
        Me.GroupBox4.Controls.Add(Me.DtpOrder)
        Me.GroupBox4.Controls.Add(Me.LblTimeReadOrder)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(263, 103)
        Me.GroupBox4.TabIndex = 49
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Order Que"
        '
        'TxbServerName
        '
        Me.TxbServerName.Enabled = False
        Me.TxbServerName.Location = New System.Drawing.Point(60, 74)
        Me.TxbServerName.Name = "TxbServerName"
        Me.TxbServerName.Size = New System.Drawing.Size(164, 20)
        Me.TxbServerName.TabIndex = 35
        '
        'ChkLocal
        '
        Me.ChkLocal.AutoSize = True
        Me.ChkLocal.Location = New System.Drawing.Point(4, 76)
        Me.ChkLocal.Name = "ChkLocal"
        Me.ChkLocal.Size = New System.Drawing.Size(56, 17)
        Me.ChkLocal.TabIndex = 34
        Me.ChkLocal.Text = "Local"
        Me.ChkLocal.UseVisualStyleBackColor = True
        '
        'CboOrder
        '
        Me.CboOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboOrder.FormattingEnabled = True
        Me.CboOrder.Location = New System.Drawing.Point(83, 19)
        Me.CboOrder.Name = "CboOrder"
        Me.CboOrder.Size = New System.Drawing.Size(60, 21)
        Me.CboOrder.TabIndex = 33
        '
        'ChkBK
        '
        Me.ChkBK.AutoSize = True
        Me.ChkBK.Location = New System.Drawing.Point(4, 50)
        Me.ChkBK.Name = "ChkBK"
        Me.ChkBK.Size = New System.Drawing.Size(38, 17)
        Me.ChkBK.TabIndex = 7
        Me.ChkBK.Text = "BK"
        Me.ChkBK.UseVisualStyleBackColor = True
        '
        'BtnLeeOrd
        '
        Me.BtnLeeOrd.Location = New System.Drawing.Point(149, 15)
        Me.BtnLeeOrd.Name = "BtnLeeOrd"
        Me.BtnLeeOrd.Size = New System.Drawing.Size(108, 27)
        Me.BtnLeeOrd.TabIndex = 2
        Me.BtnLeeOrd.Text = "Lee OrderX.Que"
        Me.BtnLeeOrd.UseVisualStyleBackColor = True
        '
        'DtpOrder
        '
        Me.DtpOrder.Enabled = False
        Me.DtpOrder.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpOrder.Location = New System.Drawing.Point(45, 48)
        Me.DtpOrder.Name = "DtpOrder"
        Me.DtpOrder.Size = New System.Drawing.Size(98, 20)
        Me.DtpOrder.TabIndex = 4
        '
        'LblTimeReadOrder
        '
        Me.LblTimeReadOrder.AutoSize = True
        Me.LblTimeReadOrder.Location = New System.Drawing.Point(220, 45)
        Me.LblTimeReadOrder.Name = "LblTimeReadOrder"
        Me.LblTimeReadOrder.Size = New System.Drawing.Size(25, 13)
        Me.LblTimeReadOrder.TabIndex = 25
        Me.LblTimeReadOrder.Text = "0.0"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.LblOrdVtaAnt)
        Me.GroupBox9.Controls.Add(Me.Label27)
        Me.GroupBox9.Location = New System.Drawing.Point(397, 78)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(155, 42)
        Me.GroupBox9.TabIndex = 64
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Vta Dias Anteriores"
        '
        'LblOrdVtaAnt
        '
        Me.LblOrdVtaAnt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblOrdVtaAnt.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblOrdVtaAnt.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblOrdVtaAnt.Location = New System.Drawing.Point(68, 15)
        Me.LblOrdVtaAnt.Name = "LblOrdVtaAnt"
        Me.LblOrdVtaAnt.Size = New System.Drawing.Size(75, 15)
        Me.LblOrdVtaAnt.TabIndex = 40
        Me.LblOrdVtaAnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label27
        '
        Me.Label27.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label27.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label27.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(6, 15)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(61, 15)
        Me.Label27.TabIndex = 38
        Me.Label27.Text = "Venta"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.LblOrdCorrec)
        Me.GroupBox8.Controls.Add(Me.Label45)
        Me.GroupBox8.Controls.Add(Me.LblOrdCancel)
        Me.GroupBox8.Controls.Add(Me.Label52)
        Me.GroupBox8.Location = New System.Drawing.Point(397, 127)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(155, 59)
        Me.GroupBox8.TabIndex = 63
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Cancelaciones"
        '
        'LblOrdCorrec
        '
        Me.LblOrdCorrec.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblOrdCorrec.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblOrdCorrec.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblOrdCorrec.Location = New System.Drawing.Point(68, 36)
        Me.LblOrdCorrec.Name = "LblOrdCorrec"
        Me.LblOrdCorrec.Size = New System.Drawing.Size(75, 15)
        Me.LblOrdCorrec.TabIndex = 57
        Me.LblOrdCorrec.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label45
        '
        Me.Label45.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label45.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label45.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(6, 36)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(61, 15)
        Me.Label45.TabIndex = 56
        Me.Label45.Text = "Correccion"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblOrdCancel
        '
        Me.LblOrdCancel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblOrdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblOrdCancel.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblOrdCancel.Location = New System.Drawing.Point(68, 21)
        Me.LblOrdCancel.Name = "LblOrdCancel"
        Me.LblOrdCancel.Size = New System.Drawing.Size(75, 15)
        Me.LblOrdCancel.TabIndex = 40
        Me.LblOrdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label52
        '
        Me.Label52.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label52.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label52.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.Location = New System.Drawing.Point(6, 21)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(61, 15)
        Me.Label52.TabIndex = 38
        Me.Label52.Text = "Cancelado"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label75)
        Me.GroupBox7.Controls.Add(Me.Lbl9)
        Me.GroupBox7.Controls.Add(Me.Lbl99)
        Me.GroupBox7.Controls.Add(Me.Label24)
        Me.GroupBox7.Controls.Add(Me.Label39)
        Me.GroupBox7.Controls.Add(Me.Lbl96)
        Me.GroupBox7.Controls.Add(Me.Label18)
        Me.GroupBox7.Controls.Add(Me.Lbl91)
        Me.GroupBox7.Controls.Add(Me.Label28)
        Me.GroupBox7.Controls.Add(Me.Lbl93)
        Me.GroupBox7.Controls.Add(Me.Lbl92)
        Me.GroupBox7.Controls.Add(Me.Label35)
        Me.GroupBox7.Controls.Add(Me.Lbl98)
        Me.GroupBox7.Controls.Add(Me.Label26)
        Me.GroupBox7.Controls.Add(Me.Lbl97)
        Me.GroupBox7.Controls.Add(Me.Label32)
        Me.GroupBox7.Controls.Add(Me.Lbl95)
        Me.GroupBox7.Controls.Add(Me.Lbl94)
        Me.GroupBox7.Controls.Add(Me.Label37)
        Me.GroupBox7.Controls.Add(Me.Label30)
        Me.GroupBox7.Location = New System.Drawing.Point(137, 76)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(254, 110)
        Me.GroupBox7.TabIndex = 62
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Pagos"
        '
        'Label75
        '
        Me.Label75.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label75.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label75.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.Location = New System.Drawing.Point(6, 20)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(28, 15)
        Me.Label75.TabIndex = 83
        Me.Label75.Text = "Efe"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Lbl9
        '
        Me.Lbl9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Lbl9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Lbl9.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl9.Location = New System.Drawing.Point(35, 20)
        Me.Lbl9.Name = "Lbl9"
        Me.Lbl9.Size = New System.Drawing.Size(89, 15)
        Me.Lbl9.TabIndex = 82
        Me.Lbl9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lbl99
        '
        Me.Lbl99.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Lbl99.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Lbl99.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl99.Location = New System.Drawing.Point(159, 84)
        Me.Lbl99.Name = "Lbl99"
        Me.Lbl99.Size = New System.Drawing.Size(89, 15)
        Me.Lbl99.TabIndex = 81
        Me.Lbl99.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label24
        '
        Me.Label24.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label24.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label24.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(6, 36)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(28, 15)
        Me.Label24.TabIndex = 64
        Me.Label24.Text = "91 Efectivo"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label39
        '
        Me.Label39.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label39.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label39.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(130, 68)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(28, 15)
        Me.Label39.TabIndex = 77
        Me.Label39.Text = "98"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Lbl96
        '
        Me.Lbl96.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Lbl96.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Lbl96.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl96.Location = New System.Drawing.Point(159, 36)
        Me.Lbl96.Name = "Lbl96"
        Me.Lbl96.Size = New System.Drawing.Size(89, 15)
        Me.Lbl96.TabIndex = 75
        Me.Lbl96.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label18
        '
        Me.Label18.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label18.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label18.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(6, 68)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(28, 15)
        Me.Label18.TabIndex = 68
        Me.Label18.Text = "93"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Lbl91
        '
        Me.Lbl91.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Lbl91.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Lbl91.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl91.Location = New System.Drawing.Point(35, 36)
        Me.Lbl91.Name = "Lbl91"
        Me.Lbl91.Size = New System.Drawing.Size(89, 15)
        Me.Lbl91.TabIndex = 66
        Me.Lbl91.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label28
        '
        Me.Label28.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label28.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label28.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(130, 36)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(28, 15)
        Me.Label28.TabIndex = 74
        Me.Label28.Text = "96"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Lbl93
        '
        Me.Lbl93.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Lbl93.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Lbl93.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl93.Location = New System.Drawing.Point(35, 68)
        Me.Lbl93.Name = "Lbl93"
        Me.Lbl93.Size = New System.Drawing.Size(89, 15)
        Me.Lbl93.TabIndex = 69
        Me.Lbl93.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lbl92
        '
        Me.Lbl92.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Lbl92.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Lbl92.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl92.Location = New System.Drawing.Point(35, 52)
        Me.Lbl92.Name = "Lbl92"
        Me.Lbl92.Size = New System.Drawing.Size(89, 15)
        Me.Lbl92.TabIndex = 67
        Me.Lbl92.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label35
        '
        Me.Label35.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label35.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label35.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(130, 84)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(28, 15)
        Me.Label35.TabIndex = 80
        Me.Label35.Text = "99"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Lbl98
        '
        Me.Lbl98.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Lbl98.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Lbl98.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl98.Location = New System.Drawing.Point(159, 68)
        Me.Lbl98.Name = "Lbl98"
        Me.Lbl98.Size = New System.Drawing.Size(89, 15)
        Me.Lbl98.TabIndex = 79
        Me.Lbl98.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label26
        '
        Me.Label26.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label26.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label26.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(6, 52)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(28, 15)
        Me.Label26.TabIndex = 65
        Me.Label26.Text = "92"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Lbl97
        '
        Me.Lbl97.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Lbl97.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Lbl97.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl97.Location = New System.Drawing.Point(159, 52)
        Me.Lbl97.Name = "Lbl97"
        Me.Lbl97.Size = New System.Drawing.Size(89, 15)
        Me.Lbl97.TabIndex = 78
        Me.Lbl97.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label32
        '
        Me.Label32.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label32.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label32.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(130, 20)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(28, 15)
        Me.Label32.TabIndex = 71
        Me.Label32.Text = "95"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Lbl95
        '
        Me.Lbl95.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Lbl95.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Lbl95.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl95.Location = New System.Drawing.Point(159, 20)
        Me.Lbl95.Name = "Lbl95"
        Me.Lbl95.Size = New System.Drawing.Size(89, 15)
        Me.Lbl95.TabIndex = 73
        Me.Lbl95.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lbl94
        '
        Me.Lbl94.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Lbl94.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Lbl94.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl94.Location = New System.Drawing.Point(35, 84)
        Me.Lbl94.Name = "Lbl94"
        Me.Lbl94.Size = New System.Drawing.Size(89, 15)
        Me.Lbl94.TabIndex = 72
        Me.Lbl94.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label37
        '
        Me.Label37.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label37.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label37.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(130, 52)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(28, 15)
        Me.Label37.TabIndex = 76
        Me.Label37.Text = "97"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label30
        '
        Me.Label30.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label30.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label30.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(6, 84)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(28, 15)
        Me.Label30.TabIndex = 70
        Me.Label30.Text = "94"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.LblOrdPromCta)
        Me.GroupBox6.Controls.Add(Me.Label21)
        Me.GroupBox6.Controls.Add(Me.Label20)
        Me.GroupBox6.Controls.Add(Me.LblOrdPromP)
        Me.GroupBox6.Controls.Add(Me.LblOrdPromC)
        Me.GroupBox6.Controls.Add(Me.Label19)
        Me.GroupBox6.Controls.Add(Me.Label17)
        Me.GroupBox6.Controls.Add(Me.LblOrdCtas)
        Me.GroupBox6.Controls.Add(Me.lbl)
        Me.GroupBox6.Controls.Add(Me.LblOrdPlus)
        Me.GroupBox6.Controls.Add(Me.LblOrdClientes)
        Me.GroupBox6.Controls.Add(Me.Label8)
        Me.GroupBox6.Location = New System.Drawing.Point(6, 76)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(129, 115)
        Me.GroupBox6.TabIndex = 61
        Me.GroupBox6.TabStop = False
        '
        'LblOrdPromCta
        '
        Me.LblOrdPromCta.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblOrdPromCta.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblOrdPromCta.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblOrdPromCta.Location = New System.Drawing.Point(64, 29)
        Me.LblOrdPromCta.Name = "LblOrdPromCta"
        Me.LblOrdPromCta.Size = New System.Drawing.Size(61, 15)
        Me.LblOrdPromCta.TabIndex = 57
        Me.LblOrdPromCta.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label21
        '
        Me.Label21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label21.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label21.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(2, 29)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(61, 15)
        Me.Label21.TabIndex = 56
        Me.Label21.Text = "Prom/Cta"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label20.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label20.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(2, 89)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(61, 15)
        Me.Label20.TabIndex = 54
        Me.Label20.Text = "Prom/PLU"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblOrdPromP
        '
        Me.LblOrdPromP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblOrdPromP.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblOrdPromP.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblOrdPromP.Location = New System.Drawing.Point(64, 89)
        Me.LblOrdPromP.Name = "LblOrdPromP"
        Me.LblOrdPromP.Size = New System.Drawing.Size(61, 15)
        Me.LblOrdPromP.TabIndex = 55
        Me.LblOrdPromP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblOrdPromC
        '
        Me.LblOrdPromC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblOrdPromC.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblOrdPromC.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblOrdPromC.Location = New System.Drawing.Point(64, 59)
        Me.LblOrdPromC.Name = "LblOrdPromC"
        Me.LblOrdPromC.Size = New System.Drawing.Size(61, 15)
        Me.LblOrdPromC.TabIndex = 53
        Me.LblOrdPromC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label19
        '
        Me.Label19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label19.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label19.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(2, 59)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(61, 15)
        Me.Label19.TabIndex = 52
        Me.Label19.Text = "Prom/Cliente"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label17.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label17.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(2, 74)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(61, 15)
        Me.Label17.TabIndex = 50
        Me.Label17.Text = "PLUS"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblOrdCtas
        '
        Me.LblOrdCtas.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblOrdCtas.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblOrdCtas.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblOrdCtas.Location = New System.Drawing.Point(64, 14)
        Me.LblOrdCtas.Name = "LblOrdCtas"
        Me.LblOrdCtas.Size = New System.Drawing.Size(61, 15)
        Me.LblOrdCtas.TabIndex = 40
        Me.LblOrdCtas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl
        '
        Me.lbl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lbl.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl.Location = New System.Drawing.Point(2, 14)
        Me.lbl.Name = "lbl"
        Me.lbl.Size = New System.Drawing.Size(61, 15)
        Me.lbl.TabIndex = 38
        Me.lbl.Text = "Cuentas"
        Me.lbl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblOrdPlus
        '
        Me.LblOrdPlus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblOrdPlus.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblOrdPlus.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblOrdPlus.Location = New System.Drawing.Point(64, 74)
        Me.LblOrdPlus.Name = "LblOrdPlus"
        Me.LblOrdPlus.Size = New System.Drawing.Size(61, 15)
        Me.LblOrdPlus.TabIndex = 51
        Me.LblOrdPlus.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblOrdClientes
        '
        Me.LblOrdClientes.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblOrdClientes.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblOrdClientes.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblOrdClientes.Location = New System.Drawing.Point(64, 44)
        Me.LblOrdClientes.Name = "LblOrdClientes"
        Me.LblOrdClientes.Size = New System.Drawing.Size(61, 15)
        Me.LblOrdClientes.TabIndex = 49
        Me.LblOrdClientes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label8.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(2, 44)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(61, 15)
        Me.Label8.TabIndex = 48
        Me.Label8.Text = "Clientes"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.LblOrdAbierto)
        Me.GroupBox5.Controls.Add(Me.Label42)
        Me.GroupBox5.Controls.Add(Me.Label40)
        Me.GroupBox5.Controls.Add(Me.LblOrdPropinas)
        Me.GroupBox5.Controls.Add(Me.Label33)
        Me.GroupBox5.Controls.Add(Me.LblOrdCambio)
        Me.GroupBox5.Controls.Add(Me.Label3)
        Me.GroupBox5.Controls.Add(Me.Label7)
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Controls.Add(Me.LblOrdVtaT)
        Me.GroupBox5.Controls.Add(Me.LblOrdIva)
        Me.GroupBox5.Controls.Add(Me.LblOrdSubT)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 19)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(547, 53)
        Me.GroupBox5.TabIndex = 60
        Me.GroupBox5.TabStop = False
        '
        'LblOrdAbierto
        '
        Me.LblOrdAbierto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblOrdAbierto.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblOrdAbierto.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblOrdAbierto.Location = New System.Drawing.Point(445, 29)
        Me.LblOrdAbierto.Name = "LblOrdAbierto"
        Me.LblOrdAbierto.Size = New System.Drawing.Size(90, 15)
        Me.LblOrdAbierto.TabIndex = 52
        Me.LblOrdAbierto.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label42
        '
        Me.Label42.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label42.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label42.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(445, 14)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(90, 15)
        Me.Label42.TabIndex = 51
        Me.Label42.Text = "Abierto"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label40
        '
        Me.Label40.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label40.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label40.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(354, 14)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(90, 15)
        Me.Label40.TabIndex = 49
        Me.Label40.Text = "Propinas"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblOrdPropinas
        '
        Me.LblOrdPropinas.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblOrdPropinas.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblOrdPropinas.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblOrdPropinas.Location = New System.Drawing.Point(354, 29)
        Me.LblOrdPropinas.Name = "LblOrdPropinas"
        Me.LblOrdPropinas.Size = New System.Drawing.Size(90, 15)
        Me.LblOrdPropinas.TabIndex = 50
        Me.LblOrdPropinas.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label33
        '
        Me.Label33.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label33.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label33.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(262, 14)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(90, 15)
        Me.Label33.TabIndex = 47
        Me.Label33.Text = "Cambio"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblOrdCambio
        '
        Me.LblOrdCambio.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblOrdCambio.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblOrdCambio.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblOrdCambio.Location = New System.Drawing.Point(262, 29)
        Me.LblOrdCambio.Name = "LblOrdCambio"
        Me.LblOrdCambio.Size = New System.Drawing.Size(90, 15)
        Me.LblOrdCambio.TabIndex = 48
        Me.LblOrdCambio.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label3.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 15)
        Me.Label3.TabIndex = 41
        Me.Label3.Text = "SubTotal"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label7.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(170, 14)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(90, 15)
        Me.Label7.TabIndex = 45
        Me.Label7.Text = "Venta Total"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label5.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(97, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 15)
        Me.Label5.TabIndex = 43
        Me.Label5.Text = "Iva"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblOrdVtaT
        '
        Me.LblOrdVtaT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblOrdVtaT.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblOrdVtaT.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblOrdVtaT.Location = New System.Drawing.Point(170, 29)
        Me.LblOrdVtaT.Name = "LblOrdVtaT"
        Me.LblOrdVtaT.Size = New System.Drawing.Size(90, 15)
        Me.LblOrdVtaT.TabIndex = 46
        Me.LblOrdVtaT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblOrdIva
        '
        Me.LblOrdIva.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblOrdIva.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblOrdIva.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblOrdIva.Location = New System.Drawing.Point(97, 29)
        Me.LblOrdIva.Name = "LblOrdIva"
        Me.LblOrdIva.Size = New System.Drawing.Size(72, 15)
        Me.LblOrdIva.TabIndex = 44
        Me.LblOrdIva.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblOrdSubT
        '
        Me.LblOrdSubT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblOrdSubT.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblOrdSubT.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblOrdSubT.Location = New System.Drawing.Point(6, 29)
        Me.LblOrdSubT.Name = "LblOrdSubT"
        Me.LblOrdSubT.Size = New System.Drawing.Size(90, 15)
        Me.LblOrdSubT.TabIndex = 42
        Me.LblOrdSubT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.GroupBox5)
        Me.GroupBox10.Controls.Add(Me.GroupBox9)
        Me.GroupBox10.Controls.Add(Me.GroupBox6)
        Me.GroupBox10.Controls.Add(Me.GroupBox8)
        Me.GroupBox10.Controls.Add(Me.GroupBox7)
        Me.GroupBox10.Location = New System.Drawing.Point(281, 12)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(562, 197)
        Me.GroupBox10.TabIndex = 65
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Info Order"
        '
        'BtnNque
        '
        Me.BtnNque.Location = New System.Drawing.Point(200, 121)
        Me.BtnNque.Name = "BtnNque"
        Me.BtnNque.Size = New System.Drawing.Size(75, 23)
        Me.BtnNque.TabIndex = 66
        Me.BtnNque.Text = "NQue"
        Me.BtnNque.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TxbSQLPdv)
        Me.GroupBox1.Controls.Add(Me.TxbSQLPass)
        Me.GroupBox1.Controls.Add(Me.TxbSQLUser)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 260)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(263, 102)
        Me.GroupBox1.TabIndex = 408
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Punto de Venta"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 411
        Me.Label1.Text = "Usuario"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(106, 58)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(67, 13)
        Me.Label9.TabIndex = 410
        Me.Label9.Text = "Contraseña"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(145, 13)
        Me.Label2.TabIndex = 404
        Me.Label2.Text = "Servidor Punto de Venta"
        '
        'TxbSQLPdv
        '
        Me.TxbSQLPdv.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxbSQLPdv.Location = New System.Drawing.Point(6, 35)
        Me.TxbSQLPdv.MaxLength = 500
        Me.TxbSQLPdv.Name = "TxbSQLPdv"
        Me.TxbSQLPdv.Size = New System.Drawing.Size(221, 20)
        Me.TxbSQLPdv.TabIndex = 0
        Me.TxbSQLPdv.Text = "localhost\sqlexpress,1433"
        '
        'TxbSQLPass
        '
        Me.TxbSQLPass.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxbSQLPass.Location = New System.Drawing.Point(109, 74)
        Me.TxbSQLPass.MaxLength = 8
        Me.TxbSQLPass.Name = "TxbSQLPass"
        Me.TxbSQLPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxbSQLPass.Size = New System.Drawing.Size(118, 20)
        Me.TxbSQLPass.TabIndex = 408
        Me.TxbSQLPass.Text = "changeme"
        '
        'TxbSQLUser
        '
        Me.TxbSQLUser.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxbSQLUser.Location = New System.Drawing.Point(3, 74)
        Me.TxbSQLUser.MaxLength = 24
        Me.TxbSQLUser.Name = "TxbSQLUser"
        Me.TxbSQLUser.Size = New System.Drawing.Size(96, 20)
        Me.TxbSQLUser.TabIndex = 409
        Me.TxbSQLUser.Text = "sa"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.GroupBox11)
        Me.GroupBox2.Controls.Add(Me.GroupBox12)
        Me.GroupBox2.Controls.Add(Me.GroupBox13)
        Me.GroupBox2.Controls.Add(Me.GroupBox14)
        Me.GroupBox2.Location = New System.Drawing.Point(281, 233)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(562, 197)
        Me.GroupBox2.TabIndex = 66
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Info Pdv"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.LblPdvAbierto)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.LblPdvPropinas)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.LblPdvCambio)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.LblPdvVtaT)
        Me.GroupBox3.Controls.Add(Me.LblPdvIva)
        Me.GroupBox3.Controls.Add(Me.LblPdvSubT)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 19)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(547, 53)
        Me.GroupBox3.TabIndex = 60
        Me.GroupBox3.TabStop = False
        '
        'LblPdvAbierto
        '
        Me.LblPdvAbierto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblPdvAbierto.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblPdvAbierto.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPdvAbierto.Location = New System.Drawing.Point(445, 29)
        Me.LblPdvAbierto.Name = "LblPdvAbierto"
        Me.LblPdvAbierto.Size = New System.Drawing.Size(90, 15)
        Me.LblPdvAbierto.TabIndex = 52
        Me.LblPdvAbierto.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label6.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(445, 14)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 15)
        Me.Label6.TabIndex = 51
        Me.Label6.Text = "Abierto"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label10.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(354, 14)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(90, 15)
        Me.Label10.TabIndex = 49
        Me.Label10.Text = "Propinas"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblPdvPropinas
        '
        Me.LblPdvPropinas.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblPdvPropinas.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblPdvPropinas.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPdvPropinas.Location = New System.Drawing.Point(354, 29)
        Me.LblPdvPropinas.Name = "LblPdvPropinas"
        Me.LblPdvPropinas.Size = New System.Drawing.Size(90, 15)
        Me.LblPdvPropinas.TabIndex = 50
        Me.LblPdvPropinas.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label12.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label12.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(262, 14)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(90, 15)
        Me.Label12.TabIndex = 47
        Me.Label12.Text = "Cambio"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblPdvCambio
        '
        Me.LblPdvCambio.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblPdvCambio.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblPdvCambio.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPdvCambio.Location = New System.Drawing.Point(262, 29)
        Me.LblPdvCambio.Name = "LblPdvCambio"
        Me.LblPdvCambio.Size = New System.Drawing.Size(90, 15)
        Me.LblPdvCambio.TabIndex = 48
        Me.LblPdvCambio.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label14.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label14.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(6, 14)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(90, 15)
        Me.Label14.TabIndex = 41
        Me.Label14.Text = "SubTotal"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label15.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label15.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(170, 14)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(90, 15)
        Me.Label15.TabIndex = 45
        Me.Label15.Text = "Venta Total"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label16.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label16.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(97, 14)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(72, 15)
        Me.Label16.TabIndex = 43
        Me.Label16.Text = "Iva"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblPdvVtaT
        '
        Me.LblPdvVtaT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblPdvVtaT.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblPdvVtaT.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPdvVtaT.Location = New System.Drawing.Point(170, 29)
        Me.LblPdvVtaT.Name = "LblPdvVtaT"
        Me.LblPdvVtaT.Size = New System.Drawing.Size(90, 15)
        Me.LblPdvVtaT.TabIndex = 46
        Me.LblPdvVtaT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblPdvIva
        '
        Me.LblPdvIva.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblPdvIva.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblPdvIva.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPdvIva.Location = New System.Drawing.Point(97, 29)
        Me.LblPdvIva.Name = "LblPdvIva"
        Me.LblPdvIva.Size = New System.Drawing.Size(72, 15)
        Me.LblPdvIva.TabIndex = 44
        Me.LblPdvIva.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblPdvSubT
        '
        Me.LblPdvSubT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblPdvSubT.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblPdvSubT.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPdvSubT.Location = New System.Drawing.Point(6, 29)
        Me.LblPdvSubT.Name = "LblPdvSubT"
        Me.LblPdvSubT.Size = New System.Drawing.Size(90, 15)
        Me.LblPdvSubT.TabIndex = 42
        Me.LblPdvSubT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.LblPdvVtaAnt)
        Me.GroupBox11.Controls.Add(Me.Label31)
        Me.GroupBox11.Location = New System.Drawing.Point(397, 78)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(155, 42)
        Me.GroupBox11.TabIndex = 64
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Vta Dias Anteriores"
        '
        'LblPdvVtaAnt
        '
        Me.LblPdvVtaAnt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblPdvVtaAnt.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblPdvVtaAnt.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPdvVtaAnt.Location = New System.Drawing.Point(68, 15)
        Me.LblPdvVtaAnt.Name = "LblPdvVtaAnt"
        Me.LblPdvVtaAnt.Size = New System.Drawing.Size(75, 15)
        Me.LblPdvVtaAnt.TabIndex = 40
        Me.LblPdvVtaAnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label31
        '
        Me.Label31.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label31.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label31.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(6, 15)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(61, 15)
        Me.Label31.TabIndex = 38
        Me.Label31.Text = "Venta"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.LblPdvPromCta)
        Me.GroupBox12.Controls.Add(Me.Label36)
        Me.GroupBox12.Controls.Add(Me.Label38)
        Me.GroupBox12.Controls.Add(Me.LblPdvPromP)
        Me.GroupBox12.Controls.Add(Me.LblPdvPromC)
        Me.GroupBox12.Controls.Add(Me.Label44)
        Me.GroupBox12.Controls.Add(Me.Label46)
        Me.GroupBox12.Controls.Add(Me.LblPdvCtas)
        Me.GroupBox12.Controls.Add(Me.Label48)
        Me.GroupBox12.Controls.Add(Me.LblPdvPlus)
        Me.GroupBox12.Controls.Add(Me.LblPdvClientes)
        Me.GroupBox12.Controls.Add(Me.Label51)
        Me.GroupBox12.Location = New System.Drawing.Point(6, 76)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(129, 115)
        Me.GroupBox12.TabIndex = 61
        Me.GroupBox12.TabStop = False
        '
        'LblPdvPromCta
        '
        Me.LblPdvPromCta.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblPdvPromCta.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblPdvPromCta.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPdvPromCta.Location = New System.Drawing.Point(64, 29)
        Me.LblPdvPromCta.Name = "LblPdvPromCta"
        Me.LblPdvPromCta.Size = New System.Drawing.Size(61, 15)
        Me.LblPdvPromCta.TabIndex = 57
        Me.LblPdvPromCta.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label36
        '
        Me.Label36.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label36.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label36.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(2, 29)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(61, 15)
        Me.Label36.TabIndex = 56
        Me.Label36.Text = "Prom/Cta"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label38
        '
        Me.Label38.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label38.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label38.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(2, 89)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(61, 15)
        Me.Label38.TabIndex = 54
        Me.Label38.Text = "Prom/PLU"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblPdvPromP
        '
        Me.LblPdvPromP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblPdvPromP.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblPdvPromP.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPdvPromP.Location = New System.Drawing.Point(64, 89)
        Me.LblPdvPromP.Name = "LblPdvPromP"
        Me.LblPdvPromP.Size = New System.Drawing.Size(61, 15)
        Me.LblPdvPromP.TabIndex = 55
        Me.LblPdvPromP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblPdvPromC
        '
        Me.LblPdvPromC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblPdvPromC.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblPdvPromC.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPdvPromC.Location = New System.Drawing.Point(64, 59)
        Me.LblPdvPromC.Name = "LblPdvPromC"
        Me.LblPdvPromC.Size = New System.Drawing.Size(61, 15)
        Me.LblPdvPromC.TabIndex = 53
        Me.LblPdvPromC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label44
        '
        Me.Label44.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label44.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label44.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(2, 59)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(61, 15)
        Me.Label44.TabIndex = 52
        Me.Label44.Text = "Prom/Cliente"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label46
        '
        Me.Label46.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label46.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label46.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(2, 74)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(61, 15)
        Me.Label46.TabIndex = 50
        Me.Label46.Text = "PLUS"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblPdvCtas
        '
        Me.LblPdvCtas.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblPdvCtas.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblPdvCtas.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPdvCtas.Location = New System.Drawing.Point(64, 14)
        Me.LblPdvCtas.Name = "LblPdvCtas"
        Me.LblPdvCtas.Size = New System.Drawing.Size(61, 15)
        Me.LblPdvCtas.TabIndex = 40
        Me.LblPdvCtas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label48
        '
        Me.Label48.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label48.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label48.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.Location = New System.Drawing.Point(2, 14)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(61, 15)
        Me.Label48.TabIndex = 38
        Me.Label48.Text = "Cuentas"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblPdvPlus
        '
        Me.LblPdvPlus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblPdvPlus.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblPdvPlus.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPdvPlus.Location = New System.Drawing.Point(64, 74)
        Me.LblPdvPlus.Name = "LblPdvPlus"
        Me.LblPdvPlus.Size = New System.Drawing.Size(61, 15)
        Me.LblPdvPlus.TabIndex = 51
        Me.LblPdvPlus.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblPdvClientes
        '
        Me.LblPdvClientes.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblPdvClientes.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblPdvClientes.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPdvClientes.Location = New System.Drawing.Point(64, 44)
        Me.LblPdvClientes.Name = "LblPdvClientes"
        Me.LblPdvClientes.Size = New System.Drawing.Size(61, 15)
        Me.LblPdvClientes.TabIndex = 49
        Me.LblPdvClientes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label51
        '
        Me.Label51.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label51.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label51.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.Location = New System.Drawing.Point(2, 44)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(61, 15)
        Me.Label51.TabIndex = 48
        Me.Label51.Text = "Clientes"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.LblPdvCorrec)
        Me.GroupBox13.Controls.Add(Me.Label54)
        Me.GroupBox13.Controls.Add(Me.LblPdvCancel)
        Me.GroupBox13.Controls.Add(Me.Label56)
        Me.GroupBox13.Location = New System.Drawing.Point(397, 127)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(155, 59)
        Me.GroupBox13.TabIndex = 63
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Cancelaciones"
        '
        'LblPdvCorrec
        '
        Me.LblPdvCorrec.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblPdvCorrec.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblPdvCorrec.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPdvCorrec.Location = New System.Drawing.Point(68, 36)
        Me.LblPdvCorrec.Name = "LblPdvCorrec"
        Me.LblPdvCorrec.Size = New System.Drawing.Size(75, 15)
        Me.LblPdvCorrec.TabIndex = 57
        Me.LblPdvCorrec.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label54
        '
        Me.Label54.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label54.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label54.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(6, 36)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(61, 15)
        Me.Label54.TabIndex = 56
        Me.Label54.Text = "Correccion"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblPdvCancel
        '
        Me.LblPdvCancel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblPdvCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblPdvCancel.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPdvCancel.Location = New System.Drawing.Point(68, 21)
        Me.LblPdvCancel.Name = "LblPdvCancel"
        Me.LblPdvCancel.Size = New System.Drawing.Size(75, 15)
        Me.LblPdvCancel.TabIndex = 40
        Me.LblPdvCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label56
        '
        Me.Label56.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label56.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label56.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.Location = New System.Drawing.Point(6, 21)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(61, 15)
        Me.Label56.TabIndex = 38
        Me.Label56.Text = "Cancelado"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.Label4)
        Me.GroupBox14.Controls.Add(Me.CashPaymentLabel)
        Me.GroupBox14.Controls.Add(Me.Pay99Label)
        Me.GroupBox14.Controls.Add(Me.Label58)
        Me.GroupBox14.Controls.Add(Me.Label59)
        Me.GroupBox14.Controls.Add(Me.Pay96Label)
        Me.GroupBox14.Controls.Add(Me.Label61)
        Me.GroupBox14.Controls.Add(Me.Pay91Label)
        Me.GroupBox14.Controls.Add(Me.Label63)
        Me.GroupBox14.Controls.Add(Me.Pay93Label)
        Me.GroupBox14.Controls.Add(Me.Pay92Label)
        Me.GroupBox14.Controls.Add(Me.Label66)
        Me.GroupBox14.Controls.Add(Me.Pay98Label)
        Me.GroupBox14.Controls.Add(Me.Label68)
        Me.GroupBox14.Controls.Add(Me.Pay97Label)
        Me.GroupBox14.Controls.Add(Me.Label70)
        Me.GroupBox14.Controls.Add(Me.Pay95Label)
        Me.GroupBox14.Controls.Add(Me.Pay94Label)
        Me.GroupBox14.Controls.Add(Me.Label73)
        Me.GroupBox14.Controls.Add(Me.Label74)
        Me.GroupBox14.Location = New System.Drawing.Point(137, 76)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(254, 110)
        Me.GroupBox14.TabIndex = 62
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Pagos"
        '
        'Label4
        '
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label4.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(28, 15)
        Me.Label4.TabIndex = 85
        Me.Label4.Text = "Efe"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CashPaymentLabel
        '
        Me.CashPaymentLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CashPaymentLabel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CashPaymentLabel.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CashPaymentLabel.Location = New System.Drawing.Point(35, 20)
        Me.CashPaymentLabel.Name = "CashPaymentLabel"
        Me.CashPaymentLabel.Size = New System.Drawing.Size(89, 15)
        Me.CashPaymentLabel.TabIndex = 84
        Me.CashPaymentLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Pay99Label
        '
        Me.Pay99Label.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pay99Label.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Pay99Label.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pay99Label.Location = New System.Drawing.Point(159, 84)
        Me.Pay99Label.Name = "Pay99Label"
        Me.Pay99Label.Size = New System.Drawing.Size(89, 15)
        Me.Pay99Label.TabIndex = 81
        Me.Pay99Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label58
        '
        Me.Label58.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label58.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label58.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.Location = New System.Drawing.Point(6, 36)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(28, 15)
        Me.Label58.TabIndex = 64
        Me.Label58.Text = "91 Efectivo"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label59
        '
        Me.Label59.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label59.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label59.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.Location = New System.Drawing.Point(130, 68)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(28, 15)
        Me.Label59.TabIndex = 77
        Me.Label59.Text = "98"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Pay96Label
        '
        Me.Pay96Label.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pay96Label.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Pay96Label.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pay96Label.Location = New System.Drawing.Point(159, 36)
        Me.Pay96Label.Name = "Pay96Label"
        Me.Pay96Label.Size = New System.Drawing.Size(89, 15)
        Me.Pay96Label.TabIndex = 75
        Me.Pay96Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label61
        '
        Me.Label61.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label61.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label61.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.Location = New System.Drawing.Point(6, 68)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(28, 15)
        Me.Label61.TabIndex = 68
        Me.Label61.Text = "93"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Pay91Label
        '
        Me.Pay91Label.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pay91Label.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Pay91Label.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pay91Label.Location = New System.Drawing.Point(35, 36)
        Me.Pay91Label.Name = "Pay91Label"
        Me.Pay91Label.Size = New System.Drawing.Size(89, 15)
        Me.Pay91Label.TabIndex = 66
        Me.Pay91Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label63
        '
        Me.Label63.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label63.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label63.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.Location = New System.Drawing.Point(130, 36)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(28, 15)
        Me.Label63.TabIndex = 74
        Me.Label63.Text = "96"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Pay93Label
        '
        Me.Pay93Label.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pay93Label.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Pay93Label.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pay93Label.Location = New System.Drawing.Point(35, 68)
        Me.Pay93Label.Name = "Pay93Label"
        Me.Pay93Label.Size = New System.Drawing.Size(89, 15)
        Me.Pay93Label.TabIndex = 69
        Me.Pay93Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Pay92Label
        '
        Me.Pay92Label.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pay92Label.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Pay92Label.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pay92Label.Location = New System.Drawing.Point(35, 52)
        Me.Pay92Label.Name = "Pay92Label"
        Me.Pay92Label.Size = New System.Drawing.Size(89, 15)
        Me.Pay92Label.TabIndex = 67
        Me.Pay92Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label66
        '
        Me.Label66.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label66.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label66.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.Location = New System.Drawing.Point(130, 84)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(28, 15)
        Me.Label66.TabIndex = 80
        Me.Label66.Text = "99"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Pay98Label
        '
        Me.Pay98Label.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pay98Label.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Pay98Label.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pay98Label.Location = New System.Drawing.Point(159, 68)
        Me.Pay98Label.Name = "Pay98Label"
        Me.Pay98Label.Size = New System.Drawing.Size(89, 15)
        Me.Pay98Label.TabIndex = 79
        Me.Pay98Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label68
        '
        Me.Label68.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label68.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label68.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.Location = New System.Drawing.Point(6, 52)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(28, 15)
        Me.Label68.TabIndex = 65
        Me.Label68.Text = "92"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Pay97Label
        '
        Me.Pay97Label.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pay97Label.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Pay97Label.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pay97Label.Location = New System.Drawing.Point(159, 52)
        Me.Pay97Label.Name = "Pay97Label"
        Me.Pay97Label.Size = New System.Drawing.Size(89, 15)
        Me.Pay97Label.TabIndex = 78
        Me.Pay97Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label70
        '
        Me.Label70.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label70.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label70.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.Location = New System.Drawing.Point(130, 20)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(28, 15)
        Me.Label70.TabIndex = 71
        Me.Label70.Text = "95"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Pay95Label
        '
        Me.Pay95Label.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pay95Label.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Pay95Label.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pay95Label.Location = New System.Drawing.Point(159, 20)
        Me.Pay95Label.Name = "Pay95Label"
        Me.Pay95Label.Size = New System.Drawing.Size(89, 15)
        Me.Pay95Label.TabIndex = 73
        Me.Pay95Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Pay94Label
        '
        Me.Pay94Label.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pay94Label.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Pay94Label.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pay94Label.Location = New System.Drawing.Point(35, 84)
        Me.Pay94Label.Name = "Pay94Label"
        Me.Pay94Label.Size = New System.Drawing.Size(89, 15)
        Me.Pay94Label.TabIndex = 72
        Me.Pay94Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label73
        '
        Me.Label73.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label73.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label73.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.Location = New System.Drawing.Point(130, 52)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(28, 15)
        Me.Label73.TabIndex = 76
        Me.Label73.Text = "97"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label74
        '
        Me.Label74.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label74.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label74.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.Location = New System.Drawing.Point(6, 84)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(28, 15)
        Me.Label74.TabIndex = 70
        Me.Label74.Text = "94"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtnConvert
        '
        Me.BtnConvert.Location = New System.Drawing.Point(149, 161)
        Me.BtnConvert.Name = "BtnConvert"
        Me.BtnConvert.Size = New System.Drawing.Size(60, 36)
        Me.BtnConvert.TabIndex = 409
        Me.BtnConvert.Text = "Convert"
        Me.BtnConvert.UseVisualStyleBackColor = True
        '
        'BtnSave
        '
        Me.BtnSave.Location = New System.Drawing.Point(215, 161)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(60, 36)
        Me.BtnSave.TabIndex = 410
        Me.BtnSave.Text = "Save"
        Me.BtnSave.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 437)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(831, 11)
        Me.ProgressBar1.TabIndex = 411
        '
        'ProgressBar2
        '
        Me.ProgressBar2.Location = New System.Drawing.Point(12, 451)
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.Size = New System.Drawing.Size(831, 11)
        Me.ProgressBar2.TabIndex = 412
        '
        'ChkSQLDbBk
        '
        Me.ChkSQLDbBk.AutoSize = True
        Me.ChkSQLDbBk.Location = New System.Drawing.Point(149, 223)
        Me.ChkSQLDbBk.Name = "ChkSQLDbBk"
        Me.ChkSQLDbBk.Size = New System.Drawing.Size(104, 17)
        Me.ChkSQLDbBk.TabIndex = 413
        Me.ChkSQLDbBk.Text = "AutoBackup DB"
        Me.ChkSQLDbBk.UseVisualStyleBackColor = True
        '
        'BtnPdv
        '
        Me.BtnPdv.Location = New System.Drawing.Point(200, 368)
        Me.BtnPdv.Name = "BtnPdv"
        Me.BtnPdv.Size = New System.Drawing.Size(75, 23)
        Me.BtnPdv.TabIndex = 414
        Me.BtnPdv.Text = "Pdv"
        Me.BtnPdv.UseVisualStyleBackColor = True
        '
        'CboMetod
        '
        Me.CboMetod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboMetod.FormattingEnabled = True
        Me.CboMetod.Items.AddRange(New Object() {"MetodoQue", "MetodoSQL"})
        Me.CboMetod.Location = New System.Drawing.Point(10, 122)
        Me.CboMetod.Name = "CboMetod"
        Me.CboMetod.Size = New System.Drawing.Size(82, 21)
        Me.CboMetod.TabIndex = 415
        '
        'LblStep
        '
        Me.LblStep.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblStep.Location = New System.Drawing.Point(12, 416)
        Me.LblStep.Name = "LblStep"
        Me.LblStep.Size = New System.Drawing.Size(172, 13)
        Me.LblStep.TabIndex = 416
        '
        'LblStat
        '
        Me.LblStat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblStat.Location = New System.Drawing.Point(190, 416)
        Me.LblStat.Name = "LblStat"
        Me.LblStat.Size = New System.Drawing.Size(85, 13)
        Me.LblStat.TabIndex = 417
        Me.LblStat.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtnBackupDB
        '
        Me.BtnBackupDB.Location = New System.Drawing.Point(83, 161)
        Me.BtnBackupDB.Name = "BtnBackupDB"
        Me.BtnBackupDB.Size = New System.Drawing.Size(60, 36)
        Me.BtnBackupDB.TabIndex = 418
        Me.BtnBackupDB.Text = "Backup"
        Me.BtnBackupDB.UseVisualStyleBackColor = True
        '
        'BtnRead
        '
        Me.BtnRead.Location = New System.Drawing.Point(15, 161)
        Me.BtnRead.Name = "BtnRead"
        Me.BtnRead.Size = New System.Drawing.Size(60, 36)
        Me.BtnRead.TabIndex = 419
        Me.BtnRead.Text = "Read"
        Me.BtnRead.UseVisualStyleBackColor = True
        '
        'CboSource
        '
        Me.CboSource.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboSource.FormattingEnabled = True
        Me.CboSource.Items.AddRange(New Object() {"Pdv", "BK"})
        Me.CboSource.Location = New System.Drawing.Point(15, 203)
        Me.CboSource.Name = "CboSource"
        Me.CboSource.Size = New System.Drawing.Size(60, 21)
        Me.CboSource.TabIndex = 420
        '
        'ChkAutoSave
        '
        Me.ChkAutoSave.AutoSize = True
        Me.ChkAutoSave.Location = New System.Drawing.Point(149, 204)
        Me.ChkAutoSave.Name = "ChkAutoSave"
        Me.ChkAutoSave.Size = New System.Drawing.Size(110, 17)
        Me.ChkAutoSave.TabIndex = 421
        Me.ChkAutoSave.Text = "AutoSave DB_Bk"
        Me.ChkAutoSave.UseVisualStyleBackColor = True
        '
        'BgwReadSQL
        '
        Me.BgwReadSQL.WorkerReportsProgress = True
        Me.BgwReadSQL.WorkerSupportsCancellation = True
        '
        'BgwBackup
        '
        Me.BgwBackup.WorkerReportsProgress = True
        Me.BgwBackup.WorkerSupportsCancellation = True
        '
        'BgwSave
        '
        Me.BgwSave.WorkerReportsProgress = True
        Me.BgwSave.WorkerSupportsCancellation = True
        '
        'BtnRestore
        '
        Me.BtnRestore.Location = New System.Drawing.Point(83, 203)
        Me.BtnRestore.Name = "BtnRestore"
        Me.BtnRestore.Size = New System.Drawing.Size(60, 36)
        Me.BtnRestore.TabIndex = 422
        Me.BtnRestore.Text = "Restore"
        Me.BtnRestore.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(19, 368)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 38)
        Me.Button1.TabIndex = 423
        Me.Button1.Text = "RFC Restore"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ChkIvaNoInc
        '
        Me.ChkIvaNoInc.AutoSize = True
        Me.ChkIvaNoInc.Location = New System.Drawing.Point(281, 214)
        Me.ChkIvaNoInc.Name = "ChkIvaNoInc"
        Me.ChkIvaNoInc.Size = New System.Drawing.Size(146, 17)
        Me.ChkIvaNoInc.TabIndex = 426
        Me.ChkIvaNoInc.Text = "Iva No Inc en precio"
        Me.ChkIvaNoInc.UseVisualStyleBackColor = True
        '
        'TxbPctIva
        '
        Me.TxbPctIva.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxbPctIva.Location = New System.Drawing.Point(433, 212)
        Me.TxbPctIva.MaxLength = 24
        Me.TxbPctIva.Name = "TxbPctIva"
        Me.TxbPctIva.Size = New System.Drawing.Size(45, 20)
        Me.TxbPctIva.TabIndex = 412
        Me.TxbPctIva.Text = "16.00"
        Me.TxbPctIva.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(124, 121)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 427
        Me.Button2.Text = "Rango Fec"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(94, 121)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(29, 23)
        Me.Button3.TabIndex = 428
        Me.Button3.Text = "C"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'SncToSft
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(856, 468)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.TxbPctIva)
        Me.Controls.Add(Me.ChkIvaNoInc)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.BtnRestore)
        Me.Controls.Add(Me.ChkAutoSave)
        Me.Controls.Add(Me.CboSource)
        Me.Controls.Add(Me.BtnRead)
        Me.Controls.Add(Me.BtnBackupDB)
        Me.Controls.Add(Me.LblStat)
        Me.Controls.Add(Me.LblStep)
        Me.Controls.Add(Me.CboMetod)
        Me.Controls.Add(Me.BtnPdv)
        Me.Controls.Add(Me.ChkSQLDbBk)
        Me.Controls.Add(Me.ProgressBar2)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.BtnConvert)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BtnNque)
        Me.Controls.Add(Me.GroupBox10)
        Me.Controls.Add(Me.GroupBox4)
        Me.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SncToSft"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SncToPdv"
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
