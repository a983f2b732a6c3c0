<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NotasQuev3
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
        Me.components = New System.ComponentModel.Container()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.LblDgv1Count = New System.Windows.Forms.Label()
        Me.DtpOrder = New System.Windows.Forms.DateTimePicker()
        Me.LblDgv2Count = New System.Windows.Forms.Label()
        Me.ChkBK = New System.Windows.Forms.CheckBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.LblFechaOrder = New System.Windows.Forms.Label()
        Me.LblOC = New System.Windows.Forms.Label()
        Me.LblFileName = New System.Windows.Forms.Label()
        Me.LblLastOrderUsed = New System.Windows.Forms.Label()
        Me.LblLastRecPoint = New System.Windows.Forms.Label()
        Me.LblHoraOrder = New System.Windows.Forms.Label()
        Me.LblAutoCloseTime = New System.Windows.Forms.Label()
        Me.LblAutoCloseDate = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LblOrderBussinessName = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.LblOrdTotalAbierto = New System.Windows.Forms.Label()
        Me.LblOrdTotalCerrado = New System.Windows.Forms.Label()
        Me.LblOrdTotalCambio = New System.Windows.Forms.Label()
        Me.LblOrdTotalCobrado = New System.Windows.Forms.Label()
        Me.LblOrdTotalIva = New System.Windows.Forms.Label()
        Me.LblOrdTotalVta = New System.Windows.Forms.Label()
        Me.LblTipoCambio = New System.Windows.Forms.Label()
        Me.BtnCatPOSB = New System.Windows.Forms.Button()
        Me.LblTimeReadOrder = New System.Windows.Forms.Label()
        Me.DgvOrder1 = New System.Windows.Forms.DataGridView()
        Me.DgvOrder2 = New System.Windows.Forms.DataGridView()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.ChkSEQ = New System.Windows.Forms.CheckBox()
        Me.CboOrder = New System.Windows.Forms.ComboBox()
        Me.TxbServerName = New System.Windows.Forms.TextBox()
        Me.ChkLocal = New System.Windows.Forms.CheckBox()
        Me.BtnCuentas = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.BtnTransRecord = New System.Windows.Forms.Button()
        Me.LblTimeRead = New System.Windows.Forms.Label()
        Me.BtnOrderRecord = New System.Windows.Forms.Button()
        Me.BtnDGV1ToCSV = New System.Windows.Forms.Button()
        Me.BtnDGV2ToCSV = New System.Windows.Forms.Button()
        Me.BtnCancelaciones = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.TxbRc1 = New System.Windows.Forms.TextBox()
        Me.TxbRc2 = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.LblPOSRLoc = New System.Windows.Forms.Label()
        Me.TxbPointer = New System.Windows.Forms.TextBox()
        Me.TxbTime = New System.Windows.Forms.TextBox()
        Me.TxbDate = New System.Windows.Forms.TextBox()
        Me.TxbTerminal = New System.Windows.Forms.TextBox()
        Me.TxbOrderSegmentCounter = New System.Windows.Forms.TextBox()
        Me.TxbOrder = New System.Windows.Forms.TextBox()
        Me.TxbQryRecs = New System.Windows.Forms.TextBox()
        Me.BtnQryRecs = New System.Windows.Forms.Button()
        Me.BtnQryTrans = New System.Windows.Forms.Button()
        Me.TxbQryTrans = New System.Windows.Forms.TextBox()
        Me.BtnCompRecs = New System.Windows.Forms.Button()
        Me.TxbCompRecs = New System.Windows.Forms.TextBox()
        Me.BtnCompTrans = New System.Windows.Forms.Button()
        Me.TxbCompTrans = New System.Windows.Forms.TextBox()
        Me.TxbCompFiltRecs = New System.Windows.Forms.TextBox()
        Me.TxbCompFiltTrans = New System.Windows.Forms.TextBox()
        Me.TxbR1 = New System.Windows.Forms.TextBox()
        Me.TxbR2 = New System.Windows.Forms.TextBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.ChkNoNeg = New System.Windows.Forms.CheckBox()
        Me.ChkUPC = New System.Windows.Forms.CheckBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.BtnPagos = New System.Windows.Forms.Button()
        Me.ChkVoids = New System.Windows.Forms.CheckBox()
        Me.TxbQryTransSort = New System.Windows.Forms.TextBox()
        Me.TxbQryRecsSort = New System.Windows.Forms.TextBox()
        Me.ChkFix97 = New System.Windows.Forms.CheckBox()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.LblIp = New System.Windows.Forms.Label()
        Me.LblNum = New System.Windows.Forms.Label()
        Me.LblPuerto = New System.Windows.Forms.Label()
        Me.ChkFilter = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.DgvOrder1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DgvOrder2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(182, 13)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 40)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Carga OrderX.Que"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'LblDgv1Count
        '
        Me.LblDgv1Count.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblDgv1Count.Location = New System.Drawing.Point(1205, 163)
        Me.LblDgv1Count.Name = "LblDgv1Count"
        Me.LblDgv1Count.Size = New System.Drawing.Size(52, 17)
        Me.LblDgv1Count.TabIndex = 3
        Me.LblDgv1Count.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DtpOrder
        '
        Me.DtpOrder.Enabled = False
        Me.DtpOrder.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpOrder.Location = New System.Drawing.Point(12, 32)
        Me.DtpOrder.Name = "DtpOrder"
        Me.DtpOrder.Size = New System.Drawing.Size(98, 20)
        Me.DtpOrder.TabIndex = 4
        '
        'LblDgv2Count
        '
        Me.LblDgv2Count.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblDgv2Count.Location = New System.Drawing.Point(1205, 426)
        Me.LblDgv2Count.Name = "LblDgv2Count"
        Me.LblDgv2Count.Size = New System.Drawing.Size(52, 17)
        Me.LblDgv2Count.TabIndex = 6
        Me.LblDgv2Count.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ChkBK
        '
        Me.ChkBK.AutoSize = True
        Me.ChkBK.Location = New System.Drawing.Point(12, 13)
        Me.ChkBK.Name = "ChkBK"
        Me.ChkBK.Size = New System.Drawing.Size(38, 17)
        Me.ChkBK.TabIndex = 7
        Me.ChkBK.Text = "BK"
        Me.ChkBK.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(1190, 526)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 8
        Me.Button2.Text = "OrderQue"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'LblFechaOrder
        '
        Me.LblFechaOrder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblFechaOrder.Location = New System.Drawing.Point(11, 17)
        Me.LblFechaOrder.Name = "LblFechaOrder"
        Me.LblFechaOrder.Size = New System.Drawing.Size(46, 21)
        Me.LblFechaOrder.TabIndex = 9
        Me.LblFechaOrder.Text = "MMDDYY"
        Me.LblFechaOrder.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblOC
        '
        Me.LblOC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblOC.Location = New System.Drawing.Point(112, 17)
        Me.LblOC.Name = "LblOC"
        Me.LblOC.Size = New System.Drawing.Size(39, 21)
        Me.LblOC.TabIndex = 10
        Me.LblOC.Text = "CLOSE"
        Me.LblOC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblFileName
        '
        Me.LblFileName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblFileName.Location = New System.Drawing.Point(164, 17)
        Me.LblFileName.Name = "LblFileName"
        Me.LblFileName.Size = New System.Drawing.Size(76, 21)
        Me.LblFileName.TabIndex = 11
        Me.LblFileName.Text = "1234567.901"
        Me.LblFileName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblLastOrderUsed
        '
        Me.LblLastOrderUsed.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblLastOrderUsed.Location = New System.Drawing.Point(182, 43)
        Me.LblLastOrderUsed.Name = "LblLastOrderUsed"
        Me.LblLastOrderUsed.Size = New System.Drawing.Size(34, 21)
        Me.LblLastOrderUsed.TabIndex = 12
        Me.LblLastOrderUsed.Text = "1234"
        Me.LblLastOrderUsed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblLastRecPoint
        '
        Me.LblLastRecPoint.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblLastRecPoint.Location = New System.Drawing.Point(222, 43)
        Me.LblLastRecPoint.Name = "LblLastRecPoint"
        Me.LblLastRecPoint.Size = New System.Drawing.Size(40, 21)
        Me.LblLastRecPoint.TabIndex = 13
        Me.LblLastRecPoint.Text = "12345"
        Me.LblLastRecPoint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblHoraOrder
        '
        Me.LblHoraOrder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblHoraOrder.Location = New System.Drawing.Point(60, 17)
        Me.LblHoraOrder.Name = "LblHoraOrder"
        Me.LblHoraOrder.Size = New System.Drawing.Size(46, 21)
        Me.LblHoraOrder.TabIndex = 15
        Me.LblHoraOrder.Text = "HHMMSS"
        Me.LblHoraOrder.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblAutoCloseTime
        '
        Me.LblAutoCloseTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblAutoCloseTime.Location = New System.Drawing.Point(300, 17)
        Me.LblAutoCloseTime.Name = "LblAutoCloseTime"
        Me.LblAutoCloseTime.Size = New System.Drawing.Size(46, 21)
        Me.LblAutoCloseTime.TabIndex = 17
        Me.LblAutoCloseTime.Text = "HHMMSS"
        Me.LblAutoCloseTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblAutoCloseDate
        '
        Me.LblAutoCloseDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblAutoCloseDate.Location = New System.Drawing.Point(256, 17)
        Me.LblAutoCloseDate.Name = "LblAutoCloseDate"
        Me.LblAutoCloseDate.Size = New System.Drawing.Size(46, 21)
        Me.LblAutoCloseDate.TabIndex = 16
        Me.LblAutoCloseDate.Text = "MMDDYY"
        Me.LblAutoCloseDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LblOrderBussinessName)
        Me.GroupBox1.Controls.Add(Me.LblFechaOrder)
        Me.GroupBox1.Controls.Add(Me.LblAutoCloseTime)
        Me.GroupBox1.Controls.Add(Me.LblOC)
        Me.GroupBox1.Controls.Add(Me.LblAutoCloseDate)
        Me.GroupBox1.Controls.Add(Me.LblFileName)
        Me.GroupBox1.Controls.Add(Me.LblHoraOrder)
        Me.GroupBox1.Controls.Add(Me.LblLastOrderUsed)
        Me.GroupBox1.Controls.Add(Me.LblLastRecPoint)
        Me.GroupBox1.Location = New System.Drawing.Point(281, 475)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(356, 74)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Registro 1"
        '
        'LblOrderBussinessName
        '
        Me.LblOrderBussinessName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblOrderBussinessName.Location = New System.Drawing.Point(11, 43)
        Me.LblOrderBussinessName.Name = "LblOrderBussinessName"
        Me.LblOrderBussinessName.Size = New System.Drawing.Size(165, 21)
        Me.LblOrderBussinessName.TabIndex = 18
        Me.LblOrderBussinessName.Text = "ABCDEFGHIJKLMNOPQRSTUVWYXZ"
        Me.LblOrderBussinessName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 643)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 13)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Label2"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.LblOrdTotalAbierto)
        Me.GroupBox3.Controls.Add(Me.LblOrdTotalCerrado)
        Me.GroupBox3.Controls.Add(Me.LblOrdTotalCambio)
        Me.GroupBox3.Controls.Add(Me.LblOrdTotalCobrado)
        Me.GroupBox3.Controls.Add(Me.LblOrdTotalIva)
        Me.GroupBox3.Controls.Add(Me.LblOrdTotalVta)
        Me.GroupBox3.Location = New System.Drawing.Point(643, 475)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(354, 78)
        Me.GroupBox3.TabIndex = 19
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Totales"
        '
        'LblOrdTotalAbierto
        '
        Me.LblOrdTotalAbierto.Location = New System.Drawing.Point(22, 30)
        Me.LblOrdTotalAbierto.Name = "LblOrdTotalAbierto"
        Me.LblOrdTotalAbierto.Size = New System.Drawing.Size(169, 13)
        Me.LblOrdTotalAbierto.TabIndex = 14
        Me.LblOrdTotalAbierto.Text = "Total Abierto: 9,999,999.00"
        Me.LblOrdTotalAbierto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblOrdTotalCerrado
        '
        Me.LblOrdTotalCerrado.Location = New System.Drawing.Point(22, 16)
        Me.LblOrdTotalCerrado.Name = "LblOrdTotalCerrado"
        Me.LblOrdTotalCerrado.Size = New System.Drawing.Size(169, 13)
        Me.LblOrdTotalCerrado.TabIndex = 13
        Me.LblOrdTotalCerrado.Text = "Total Cerrado: 9,999,999.00"
        Me.LblOrdTotalCerrado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblOrdTotalCambio
        '
        Me.LblOrdTotalCambio.Location = New System.Drawing.Point(219, 30)
        Me.LblOrdTotalCambio.Name = "LblOrdTotalCambio"
        Me.LblOrdTotalCambio.Size = New System.Drawing.Size(127, 13)
        Me.LblOrdTotalCambio.TabIndex = 12
        Me.LblOrdTotalCambio.Text = "Cambio: 9,999,999.99"
        Me.LblOrdTotalCambio.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblOrdTotalCobrado
        '
        Me.LblOrdTotalCobrado.Location = New System.Drawing.Point(213, 16)
        Me.LblOrdTotalCobrado.Name = "LblOrdTotalCobrado"
        Me.LblOrdTotalCobrado.Size = New System.Drawing.Size(133, 13)
        Me.LblOrdTotalCobrado.TabIndex = 11
        Me.LblOrdTotalCobrado.Text = "Cobrado: 9,999,999.99"
        Me.LblOrdTotalCobrado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblOrdTotalIva
        '
        Me.LblOrdTotalIva.Location = New System.Drawing.Point(81, 58)
        Me.LblOrdTotalIva.Name = "LblOrdTotalIva"
        Me.LblOrdTotalIva.Size = New System.Drawing.Size(110, 13)
        Me.LblOrdTotalIva.TabIndex = 10
        Me.LblOrdTotalIva.Text = "IVA:   999,999.00"
        Me.LblOrdTotalIva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblOrdTotalVta
        '
        Me.LblOrdTotalVta.Location = New System.Drawing.Point(33, 44)
        Me.LblOrdTotalVta.Name = "LblOrdTotalVta"
        Me.LblOrdTotalVta.Size = New System.Drawing.Size(158, 13)
        Me.LblOrdTotalVta.TabIndex = 9
        Me.LblOrdTotalVta.Text = "Venta Total: 9,999,999.00"
        Me.LblOrdTotalVta.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblTipoCambio
        '
        Me.LblTipoCambio.Location = New System.Drawing.Point(1, 16)
        Me.LblTipoCambio.Name = "LblTipoCambio"
        Me.LblTipoCambio.Size = New System.Drawing.Size(140, 13)
        Me.LblTipoCambio.TabIndex = 18
        Me.LblTipoCambio.Text = "Tipo de Cambio:  20.00"
        Me.LblTipoCambio.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtnCatPOSB
        '
        Me.BtnCatPOSB.Location = New System.Drawing.Point(1028, 482)
        Me.BtnCatPOSB.Name = "BtnCatPOSB"
        Me.BtnCatPOSB.Size = New System.Drawing.Size(52, 40)
        Me.BtnCatPOSB.TabIndex = 24
        Me.BtnCatPOSB.Text = "Cat PosB"
        Me.BtnCatPOSB.UseVisualStyleBackColor = True
        '
        'LblTimeReadOrder
        '
        Me.LblTimeReadOrder.AutoSize = True
        Me.LblTimeReadOrder.Location = New System.Drawing.Point(195, 54)
        Me.LblTimeReadOrder.Name = "LblTimeReadOrder"
        Me.LblTimeReadOrder.Size = New System.Drawing.Size(25, 13)
        Me.LblTimeReadOrder.TabIndex = 25
        Me.LblTimeReadOrder.Text = "0.0"
        '
        'DgvOrder1
        '
        Me.DgvOrder1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvOrder1.Location = New System.Drawing.Point(3, 13)
        Me.DgvOrder1.Name = "DgvOrder1"
        Me.DgvOrder1.Size = New System.Drawing.Size(1254, 147)
        Me.DgvOrder1.TabIndex = 26
        '
        'DgvOrder2
        '
        Me.DgvOrder2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvOrder2.Location = New System.Drawing.Point(3, 212)
        Me.DgvOrder2.Name = "DgvOrder2"
        Me.DgvOrder2.Size = New System.Drawing.Size(1254, 211)
        Me.DgvOrder2.TabIndex = 30
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.ChkSEQ)
        Me.GroupBox4.Controls.Add(Me.CboOrder)
        Me.GroupBox4.Controls.Add(Me.TxbServerName)
        Me.GroupBox4.Controls.Add(Me.ChkLocal)
        Me.GroupBox4.Controls.Add(Me.ChkBK)
        Me.GroupBox4.Controls.Add(Me.Button1)
        Me.GroupBox4.Controls.Add(Me.DtpOrder)
        Me.GroupBox4.Controls.Add(Me.LblTimeReadOrder)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 475)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(263, 97)
        Me.GroupBox4.TabIndex = 31
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Order Que"
        '
        'ChkSEQ
        '
        Me.ChkSEQ.AutoSize = True
        Me.ChkSEQ.Location = New System.Drawing.Point(116, 13)
        Me.ChkSEQ.Name = "ChkSEQ"
        Me.ChkSEQ.Size = New System.Drawing.Size(44, 17)
        Me.ChkSEQ.TabIndex = 34
        Me.ChkSEQ.Text = "SEQ"
        Me.ChkSEQ.UseVisualStyleBackColor = True
        '
        'CboOrder
        '
        Me.CboOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboOrder.FormattingEnabled = True
        Me.CboOrder.Location = New System.Drawing.Point(116, 32)
        Me.CboOrder.Name = "CboOrder"
        Me.CboOrder.Size = New System.Drawing.Size(60, 21)
        Me.CboOrder.TabIndex = 33
        '
        'TxbServerName
        '
        Me.TxbServerName.Location = New System.Drawing.Point(68, 69)
        Me.TxbServerName.Name = "TxbServerName"
        Me.TxbServerName.Size = New System.Drawing.Size(164, 20)
        Me.TxbServerName.TabIndex = 31
        '
        'ChkLocal
        '
        Me.ChkLocal.AutoSize = True
        Me.ChkLocal.Location = New System.Drawing.Point(12, 71)
        Me.ChkLocal.Name = "ChkLocal"
        Me.ChkLocal.Size = New System.Drawing.Size(56, 17)
        Me.ChkLocal.TabIndex = 30
        Me.ChkLocal.Text = "Local"
        Me.ChkLocal.UseVisualStyleBackColor = True
        '
        'BtnCuentas
        '
        Me.BtnCuentas.Location = New System.Drawing.Point(322, 596)
        Me.BtnCuentas.Name = "BtnCuentas"
        Me.BtnCuentas.Size = New System.Drawing.Size(93, 40)
        Me.BtnCuentas.TabIndex = 32
        Me.BtnCuentas.Text = "Total Cuentas"
        Me.BtnCuentas.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(1086, 482)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(52, 40)
        Me.Button3.TabIndex = 33
        Me.Button3.Text = "Reload POSB"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'BtnTransRecord
        '
        Me.BtnTransRecord.Location = New System.Drawing.Point(111, 579)
        Me.BtnTransRecord.Name = "BtnTransRecord"
        Me.BtnTransRecord.Size = New System.Drawing.Size(93, 40)
        Me.BtnTransRecord.TabIndex = 34
        Me.BtnTransRecord.Text = "Registro de Transacciones"
        Me.BtnTransRecord.UseVisualStyleBackColor = True
        '
        'LblTimeRead
        '
        Me.LblTimeRead.AutoSize = True
        Me.LblTimeRead.Location = New System.Drawing.Point(179, 643)
        Me.LblTimeRead.Name = "LblTimeRead"
        Me.LblTimeRead.Size = New System.Drawing.Size(25, 13)
        Me.LblTimeRead.TabIndex = 30
        Me.LblTimeRead.Text = "0.0"
        '
        'BtnOrderRecord
        '
        Me.BtnOrderRecord.Location = New System.Drawing.Point(12, 579)
        Me.BtnOrderRecord.Name = "BtnOrderRecord"
        Me.BtnOrderRecord.Size = New System.Drawing.Size(93, 40)
        Me.BtnOrderRecord.TabIndex = 36
        Me.BtnOrderRecord.Text = "Registro de Order"
        Me.BtnOrderRecord.UseVisualStyleBackColor = True
        '
        'BtnDGV1ToCSV
        '
        Me.BtnDGV1ToCSV.Location = New System.Drawing.Point(1028, 526)
        Me.BtnDGV1ToCSV.Name = "BtnDGV1ToCSV"
        Me.BtnDGV1ToCSV.Size = New System.Drawing.Size(75, 23)
        Me.BtnDGV1ToCSV.TabIndex = 39
        Me.BtnDGV1ToCSV.Text = "DGV1ToCsv"
        Me.BtnDGV1ToCSV.UseVisualStyleBackColor = True
        '
        'BtnDGV2ToCSV
        '
        Me.BtnDGV2ToCSV.Location = New System.Drawing.Point(1109, 526)
        Me.BtnDGV2ToCSV.Name = "BtnDGV2ToCSV"
        Me.BtnDGV2ToCSV.Size = New System.Drawing.Size(75, 23)
        Me.BtnDGV2ToCSV.TabIndex = 40
        Me.BtnDGV2ToCSV.Text = "DGV2ToCsv"
        Me.BtnDGV2ToCSV.UseVisualStyleBackColor = True
        '
        'BtnCancelaciones
        '
        Me.BtnCancelaciones.Location = New System.Drawing.Point(421, 596)
        Me.BtnCancelaciones.Name = "BtnCancelaciones"
        Me.BtnCancelaciones.Size = New System.Drawing.Size(93, 40)
        Me.BtnCancelaciones.TabIndex = 41
        Me.BtnCancelaciones.Text = "Cancelaciones"
        Me.BtnCancelaciones.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(729, 595)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(93, 40)
        Me.Button5.TabIndex = 42
        Me.Button5.Text = "Registro de Reportes"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(1205, 480)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(60, 44)
        Me.btnEdit.TabIndex = 43
        Me.btnEdit.Text = "Edit Enable"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'TxbRc1
        '
        Me.TxbRc1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxbRc1.Font = New System.Drawing.Font("Consolas", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxbRc1.Location = New System.Drawing.Point(3, 186)
        Me.TxbRc1.Multiline = True
        Me.TxbRc1.Name = "TxbRc1"
        Me.TxbRc1.ReadOnly = True
        Me.TxbRc1.Size = New System.Drawing.Size(1156, 20)
        Me.TxbRc1.TabIndex = 44
        '
        'TxbRc2
        '
        Me.TxbRc2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxbRc2.Font = New System.Drawing.Font("Consolas", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxbRc2.Location = New System.Drawing.Point(3, 449)
        Me.TxbRc2.Multiline = True
        Me.TxbRc2.Name = "TxbRc2"
        Me.TxbRc2.ReadOnly = True
        Me.TxbRc2.Size = New System.Drawing.Size(1157, 20)
        Me.TxbRc2.TabIndex = 45
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.LblPOSRLoc)
        Me.GroupBox2.Controls.Add(Me.LblTipoCambio)
        Me.GroupBox2.Location = New System.Drawing.Point(282, 555)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(394, 35)
        Me.GroupBox2.TabIndex = 47
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "POS-R"
        '
        'LblPOSRLoc
        '
        Me.LblPOSRLoc.Location = New System.Drawing.Point(148, 16)
        Me.LblPOSRLoc.Name = "LblPOSRLoc"
        Me.LblPOSRLoc.Size = New System.Drawing.Size(233, 13)
        Me.LblPOSRLoc.TabIndex = 19
        Me.LblPOSRLoc.Text = "Localizacion:"
        Me.LblPOSRLoc.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxbPointer
        '
        Me.TxbPointer.Location = New System.Drawing.Point(3, 163)
        Me.TxbPointer.MaxLength = 5
        Me.TxbPointer.Name = "TxbPointer"
        Me.TxbPointer.Size = New System.Drawing.Size(40, 20)
        Me.TxbPointer.TabIndex = 48
        Me.TxbPointer.Visible = False
        '
        'TxbTime
        '
        Me.TxbTime.Location = New System.Drawing.Point(43, 163)
        Me.TxbTime.MaxLength = 4
        Me.TxbTime.Name = "TxbTime"
        Me.TxbTime.Size = New System.Drawing.Size(33, 20)
        Me.TxbTime.TabIndex = 49
        Me.TxbTime.Visible = False
        '
        'TxbDate
        '
        Me.TxbDate.Location = New System.Drawing.Point(76, 163)
        Me.TxbDate.MaxLength = 6
        Me.TxbDate.Name = "TxbDate"
        Me.TxbDate.Size = New System.Drawing.Size(45, 20)
        Me.TxbDate.TabIndex = 50
        Me.TxbDate.Visible = False
        '
        'TxbTerminal
        '
        Me.TxbTerminal.Location = New System.Drawing.Point(121, 163)
        Me.TxbTerminal.MaxLength = 6
        Me.TxbTerminal.Name = "TxbTerminal"
        Me.TxbTerminal.Size = New System.Drawing.Size(21, 20)
        Me.TxbTerminal.TabIndex = 51
        Me.TxbTerminal.Visible = False
        '
        'TxbOrderSegmentCounter
        '
        Me.TxbOrderSegmentCounter.Location = New System.Drawing.Point(142, 163)
        Me.TxbOrderSegmentCounter.MaxLength = 6
        Me.TxbOrderSegmentCounter.Name = "TxbOrderSegmentCounter"
        Me.TxbOrderSegmentCounter.Size = New System.Drawing.Size(21, 20)
        Me.TxbOrderSegmentCounter.TabIndex = 52
        Me.TxbOrderSegmentCounter.Visible = False
        '
        'TxbOrder
        '
        Me.TxbOrder.Location = New System.Drawing.Point(163, 163)
        Me.TxbOrder.MaxLength = 6
        Me.TxbOrder.Name = "TxbOrder"
        Me.TxbOrder.Size = New System.Drawing.Size(45, 20)
        Me.TxbOrder.TabIndex = 53
        Me.TxbOrder.Visible = False
        '
        'TxbQryRecs
        '
        Me.TxbQryRecs.Location = New System.Drawing.Point(653, 163)
        Me.TxbQryRecs.Name = "TxbQryRecs"
        Me.TxbQryRecs.Size = New System.Drawing.Size(308, 20)
        Me.TxbQryRecs.TabIndex = 54
        '
        'BtnQryRecs
        '
        Me.BtnQryRecs.Location = New System.Drawing.Point(1121, 161)
        Me.BtnQryRecs.Name = "BtnQryRecs"
        Me.BtnQryRecs.Size = New System.Drawing.Size(75, 23)
        Me.BtnQryRecs.TabIndex = 55
        Me.BtnQryRecs.Text = "Select"
        Me.BtnQryRecs.UseVisualStyleBackColor = True
        '
        'BtnQryTrans
        '
        Me.BtnQryTrans.Location = New System.Drawing.Point(1121, 424)
        Me.BtnQryTrans.Name = "BtnQryTrans"
        Me.BtnQryTrans.Size = New System.Drawing.Size(75, 23)
        Me.BtnQryTrans.TabIndex = 57
        Me.BtnQryTrans.Text = "Select"
        Me.BtnQryTrans.UseVisualStyleBackColor = True
        '
        'TxbQryTrans
        '
        Me.TxbQryTrans.Location = New System.Drawing.Point(653, 426)
        Me.TxbQryTrans.Name = "TxbQryTrans"
        Me.TxbQryTrans.Size = New System.Drawing.Size(308, 20)
        Me.TxbQryTrans.TabIndex = 56
        '
        'BtnCompRecs
        '
        Me.BtnCompRecs.Location = New System.Drawing.Point(471, 161)
        Me.BtnCompRecs.Name = "BtnCompRecs"
        Me.BtnCompRecs.Size = New System.Drawing.Size(75, 23)
        Me.BtnCompRecs.TabIndex = 59
        Me.BtnCompRecs.Text = "Compute"
        Me.BtnCompRecs.UseVisualStyleBackColor = True
        '
        'TxbCompRecs
        '
        Me.TxbCompRecs.Location = New System.Drawing.Point(3, 163)
        Me.TxbCompRecs.Name = "TxbCompRecs"
        Me.TxbCompRecs.Size = New System.Drawing.Size(172, 20)
        Me.TxbCompRecs.TabIndex = 58
        '
        'BtnCompTrans
        '
        Me.BtnCompTrans.Location = New System.Drawing.Point(471, 424)
        Me.BtnCompTrans.Name = "BtnCompTrans"
        Me.BtnCompTrans.Size = New System.Drawing.Size(75, 23)
        Me.BtnCompTrans.TabIndex = 61
        Me.BtnCompTrans.Text = "Compute"
        Me.BtnCompTrans.UseVisualStyleBackColor = True
        '
        'TxbCompTrans
        '
        Me.TxbCompTrans.Location = New System.Drawing.Point(3, 426)
        Me.TxbCompTrans.Name = "TxbCompTrans"
        Me.TxbCompTrans.Size = New System.Drawing.Size(172, 20)
        Me.TxbCompTrans.TabIndex = 60
        '
        'TxbCompFiltRecs
        '
        Me.TxbCompFiltRecs.Location = New System.Drawing.Point(178, 163)
        Me.TxbCompFiltRecs.Name = "TxbCompFiltRecs"
        Me.TxbCompFiltRecs.Size = New System.Drawing.Size(292, 20)
        Me.TxbCompFiltRecs.TabIndex = 62
        '
        'TxbCompFiltTrans
        '
        Me.TxbCompFiltTrans.Location = New System.Drawing.Point(178, 426)
        Me.TxbCompFiltTrans.Name = "TxbCompFiltTrans"
        Me.TxbCompFiltTrans.Size = New System.Drawing.Size(292, 20)
        Me.TxbCompFiltTrans.TabIndex = 63
        '
        'TxbR1
        '
        Me.TxbR1.Location = New System.Drawing.Point(549, 163)
        Me.TxbR1.Name = "TxbR1"
        Me.TxbR1.ReadOnly = True
        Me.TxbR1.Size = New System.Drawing.Size(95, 20)
        Me.TxbR1.TabIndex = 64
        Me.TxbR1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxbR2
        '
        Me.TxbR2.Location = New System.Drawing.Point(549, 426)
        Me.TxbR2.Name = "TxbR2"
        Me.TxbR2.ReadOnly = True
        Me.TxbR2.Size = New System.Drawing.Size(95, 20)
        Me.TxbR2.TabIndex = 65
        Me.TxbR2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(630, 595)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(93, 40)
        Me.Button6.TabIndex = 66
        Me.Button6.Text = "Registro de Ent/Sal"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(828, 595)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(93, 40)
        Me.Button7.TabIndex = 67
        Me.Button7.Text = "Registro de ????"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'ChkNoNeg
        '
        Me.ChkNoNeg.Checked = True
        Me.ChkNoNeg.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkNoNeg.Location = New System.Drawing.Point(210, 596)
        Me.ChkNoNeg.Name = "ChkNoNeg"
        Me.ChkNoNeg.Size = New System.Drawing.Size(86, 37)
        Me.ChkNoNeg.TabIndex = 68
        Me.ChkNoNeg.Text = "Cantidades Negativas"
        Me.ChkNoNeg.UseVisualStyleBackColor = True
        '
        'ChkUPC
        '
        Me.ChkUPC.AutoSize = True
        Me.ChkUPC.Location = New System.Drawing.Point(682, 567)
        Me.ChkUPC.Name = "ChkUPC"
        Me.ChkUPC.Size = New System.Drawing.Size(116, 17)
        Me.ChkUPC.TabIndex = 69
        Me.ChkUPC.Text = "Show UPC Column"
        Me.ChkUPC.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(1144, 482)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(52, 40)
        Me.Button4.TabIndex = 70
        Me.Button4.Text = "Layout Record"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'BtnPagos
        '
        Me.BtnPagos.Location = New System.Drawing.Point(520, 596)
        Me.BtnPagos.Name = "BtnPagos"
        Me.BtnPagos.Size = New System.Drawing.Size(93, 40)
        Me.BtnPagos.TabIndex = 72
        Me.BtnPagos.Text = "Total Pagos"
        Me.BtnPagos.UseVisualStyleBackColor = True
        '
        'ChkVoids
        '
        Me.ChkVoids.AutoSize = True
        Me.ChkVoids.Checked = True
        Me.ChkVoids.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkVoids.Location = New System.Drawing.Point(421, 639)
        Me.ChkVoids.Name = "ChkVoids"
        Me.ChkVoids.Size = New System.Drawing.Size(44, 17)
        Me.ChkVoids.TabIndex = 73
        Me.ChkVoids.Text = "All"
        Me.ChkVoids.UseVisualStyleBackColor = True
        '
        'TxbQryTransSort
        '
        Me.TxbQryTransSort.Location = New System.Drawing.Point(967, 426)
        Me.TxbQryTransSort.Name = "TxbQryTransSort"
        Me.TxbQryTransSort.Size = New System.Drawing.Size(148, 20)
        Me.TxbQryTransSort.TabIndex = 74
        Me.TxbQryTransSort.Text = "Pointer"
        '
        'TxbQryRecsSort
        '
        Me.TxbQryRecsSort.Location = New System.Drawing.Point(967, 163)
        Me.TxbQryRecsSort.Name = "TxbQryRecsSort"
        Me.TxbQryRecsSort.Size = New System.Drawing.Size(148, 20)
        Me.TxbQryRecsSort.TabIndex = 75
        Me.TxbQryRecsSort.Text = "Pointer"
        '
        'ChkFix97
        '
        Me.ChkFix97.Checked = True
        Me.ChkFix97.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkFix97.Location = New System.Drawing.Point(210, 629)
        Me.ChkFix97.Name = "ChkFix97"
        Me.ChkFix97.Size = New System.Drawing.Size(86, 20)
        Me.ChkFix97.TabIndex = 76
        Me.ChkFix97.Text = "Fix97"
        Me.ChkFix97.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Button9)
        Me.GroupBox10.Controls.Add(Me.Label36)
        Me.GroupBox10.Controls.Add(Me.Label38)
        Me.GroupBox10.Controls.Add(Me.Button8)
        Me.GroupBox10.Controls.Add(Me.Label41)
        Me.GroupBox10.Controls.Add(Me.LblIp)
        Me.GroupBox10.Controls.Add(Me.LblNum)
        Me.GroupBox10.Controls.Add(Me.LblPuerto)
        Me.GroupBox10.Location = New System.Drawing.Point(931, 574)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(334, 62)
        Me.GroupBox10.TabIndex = 77
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Impresor p/Notas"
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(6, 36)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(45, 21)
        Me.Button9.TabIndex = 51
        Me.Button9.Text = "Print"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Label36
        '
        Me.Label36.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label36.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label36.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(59, 21)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(90, 15)
        Me.Label36.TabIndex = 41
        Me.Label36.Text = "Tipo"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label38
        '
        Me.Label38.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label38.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label38.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(223, 21)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(105, 15)
        Me.Label38.TabIndex = 45
        Me.Label38.Text = "IP"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(6, 14)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(45, 21)
        Me.Button8.TabIndex = 50
        Me.Button8.Text = "Cfg"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Label41
        '
        Me.Label41.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label41.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label41.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(150, 21)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(72, 15)
        Me.Label41.TabIndex = 43
        Me.Label41.Text = "Puerto"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblIp
        '
        Me.LblIp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblIp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblIp.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblIp.Location = New System.Drawing.Point(223, 36)
        Me.LblIp.Name = "LblIp"
        Me.LblIp.Size = New System.Drawing.Size(105, 15)
        Me.LblIp.TabIndex = 46
        Me.LblIp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblNum
        '
        Me.LblNum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblNum.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblNum.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblNum.Location = New System.Drawing.Point(150, 36)
        Me.LblNum.Name = "LblNum"
        Me.LblNum.Size = New System.Drawing.Size(72, 15)
        Me.LblNum.TabIndex = 44
        Me.LblNum.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblPuerto
        '
        Me.LblPuerto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblPuerto.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblPuerto.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPuerto.Location = New System.Drawing.Point(59, 36)
        Me.LblPuerto.Name = "LblPuerto"
        Me.LblPuerto.Size = New System.Drawing.Size(90, 15)
        Me.LblPuerto.TabIndex = 42
        Me.LblPuerto.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChkFilter
        '
        Me.ChkFilter.AutoSize = True
        Me.ChkFilter.Location = New System.Drawing.Point(12, 618)
        Me.ChkFilter.Name = "ChkFilter"
        Me.ChkFilter.Size = New System.Drawing.Size(62, 17)
        Me.ChkFilter.TabIndex = 78
        Me.ChkFilter.Text = "Filter"
        Me.ChkFilter.UseVisualStyleBackColor = True
        '
        'NotasQuev3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1269, 661)
        Me.Controls.Add(Me.ChkFilter)
        Me.Controls.Add(Me.GroupBox10)
        Me.Controls.Add(Me.ChkFix97)
        Me.Controls.Add(Me.TxbQryRecsSort)
        Me.Controls.Add(Me.TxbQryTransSort)
        Me.Controls.Add(Me.ChkVoids)
        Me.Controls.Add(Me.BtnPagos)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.ChkUPC)
        Me.Controls.Add(Me.ChkNoNeg)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.TxbR2)
        Me.Controls.Add(Me.TxbR1)
        Me.Controls.Add(Me.TxbCompFiltTrans)
        Me.Controls.Add(Me.TxbCompFiltRecs)
        Me.Controls.Add(Me.BtnCompTrans)
        Me.Controls.Add(Me.TxbCompTrans)
        Me.Controls.Add(Me.BtnCompRecs)
        Me.Controls.Add(Me.TxbCompRecs)
        Me.Controls.Add(Me.BtnQryTrans)
        Me.Controls.Add(Me.TxbQryTrans)
        Me.Controls.Add(Me.BtnQryRecs)
        Me.Controls.Add(Me.TxbQryRecs)
        Me.Controls.Add(Me.TxbOrder)
        Me.Controls.Add(Me.TxbOrderSegmentCounter)
        Me.Controls.Add(Me.TxbTerminal)
        Me.Controls.Add(Me.TxbDate)
        Me.Controls.Add(Me.TxbTime)
        Me.Controls.Add(Me.TxbPointer)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.TxbRc2)
        Me.Controls.Add(Me.TxbRc1)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.BtnCancelaciones)
        Me.Controls.Add(Me.BtnDGV2ToCSV)
        Me.Controls.Add(Me.BtnDGV1ToCSV)
        Me.Controls.Add(Me.BtnOrderRecord)
        Me.Controls.Add(Me.LblTimeRead)
        Me.Controls.Add(Me.BtnTransRecord)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.BtnCuentas)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.BtnCatPOSB)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.LblDgv2Count)
        Me.Controls.Add(Me.LblDgv1Count)
        Me.Controls.Add(Me.DgvOrder1)
        Me.Controls.Add(Me.DgvOrder2)
        Me.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NotasQuev3"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "OrderQue"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.DgvOrder1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DgvOrder2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents LblDgv1Count As System.Windows.Forms.Label
    Friend WithEvents DtpOrder As System.Windows.Forms.DateTimePicker
    Friend WithEvents LblDgv2Count As System.Windows.Forms.Label
    Friend WithEvents ChkBK As System.Windows.Forms.CheckBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents LblFechaOrder As System.Windows.Forms.Label
    Friend WithEvents LblOC As System.Windows.Forms.Label
    Friend WithEvents LblFileName As System.Windows.Forms.Label
    Friend WithEvents LblLastOrderUsed As System.Windows.Forms.Label
    Friend WithEvents LblLastRecPoint As System.Windows.Forms.Label
    Friend WithEvents LblHoraOrder As System.Windows.Forms.Label
    Friend WithEvents LblAutoCloseTime As System.Windows.Forms.Label
    Friend WithEvents LblAutoCloseDate As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents LblOrdTotalVta As System.Windows.Forms.Label
    Friend WithEvents LblOrdTotalCambio As System.Windows.Forms.Label
    Friend WithEvents LblOrdTotalCobrado As System.Windows.Forms.Label
    Friend WithEvents LblOrdTotalIva As System.Windows.Forms.Label
    Friend WithEvents BtnCatPOSB As System.Windows.Forms.Button
    Friend WithEvents LblTimeReadOrder As System.Windows.Forms.Label
    Friend WithEvents DgvOrder1 As System.Windows.Forms.DataGridView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DgvOrder2 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents BtnCuentas As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents BtnTransRecord As System.Windows.Forms.Button
    Friend WithEvents LblTimeRead As System.Windows.Forms.Label
    Friend WithEvents LblTipoCambio As System.Windows.Forms.Label
    Friend WithEvents ChkLocal As System.Windows.Forms.CheckBox
    Friend WithEvents TxbServerName As System.Windows.Forms.TextBox
    Friend WithEvents BtnOrderRecord As System.Windows.Forms.Button
    Friend WithEvents BtnDGV1ToCSV As System.Windows.Forms.Button
    Friend WithEvents BtnDGV2ToCSV As System.Windows.Forms.Button
    Friend WithEvents BtnCancelaciones As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents CboOrder As System.Windows.Forms.ComboBox
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents TxbRc1 As System.Windows.Forms.TextBox
    Friend WithEvents TxbRc2 As System.Windows.Forms.TextBox
    Friend WithEvents LblOrderBussinessName As System.Windows.Forms.Label
    Friend WithEvents LblOrdTotalAbierto As System.Windows.Forms.Label
    Friend WithEvents LblOrdTotalCerrado As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents LblPOSRLoc As System.Windows.Forms.Label
    Friend WithEvents TxbPointer As System.Windows.Forms.TextBox
    Friend WithEvents TxbTime As System.Windows.Forms.TextBox
    Friend WithEvents TxbDate As System.Windows.Forms.TextBox
    Friend WithEvents TxbTerminal As System.Windows.Forms.TextBox
    Friend WithEvents TxbOrderSegmentCounter As System.Windows.Forms.TextBox
    Friend WithEvents TxbOrder As System.Windows.Forms.TextBox
    Friend WithEvents TxbQryRecs As System.Windows.Forms.TextBox
    Friend WithEvents BtnQryRecs As System.Windows.Forms.Button
    Friend WithEvents BtnQryTrans As System.Windows.Forms.Button
    Friend WithEvents TxbQryTrans As System.Windows.Forms.TextBox
    Friend WithEvents BtnCompRecs As System.Windows.Forms.Button
    Friend WithEvents TxbCompRecs As System.Windows.Forms.TextBox
    Friend WithEvents BtnCompTrans As System.Windows.Forms.Button
    Friend WithEvents TxbCompTrans As System.Windows.Forms.TextBox
    Friend WithEvents TxbCompFiltRecs As System.Windows.Forms.TextBox
    Friend WithEvents TxbCompFiltTrans As System.Windows.Forms.TextBox
    Friend WithEvents TxbR1 As System.Windows.Forms.TextBox
    Friend WithEvents TxbR2 As System.Windows.Forms.TextBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents ChkNoNeg As System.Windows.Forms.CheckBox
    Friend WithEvents ChkSEQ As System.Windows.Forms.CheckBox
    Friend WithEvents ChkUPC As System.Windows.Forms.CheckBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents BtnPagos As System.Windows.Forms.Button
    Friend WithEvents ChkVoids As System.Windows.Forms.CheckBox
    Friend WithEvents TxbQryTransSort As System.Windows.Forms.TextBox
    Friend WithEvents TxbQryRecsSort As System.Windows.Forms.TextBox
    Friend WithEvents ChkFix97 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents LblIp As System.Windows.Forms.Label
    Friend WithEvents LblNum As System.Windows.Forms.Label
    Friend WithEvents LblPuerto As System.Windows.Forms.Label
    Friend WithEvents ChkFilter As System.Windows.Forms.CheckBox

End Class
