''' <summary>
''' Test data written the way the POS writes it. The order queue is 128-byte records: 126
''' characters in code page 850, then CR LF (layouts strR01 to strR03). POS-B is 256-byte
''' binary records. The sample day and its expected totals follow below. This module uses no
''' program code, so other tools can link it too.
''' </summary>
Friend Module QueData

    ' Under Mono these Windows paths are literal file names in the working folder.
    Public Const LocalQue As String = "C:\pos\order1.que"
    Public Const LocalPosB As String = "C:\pos\pos-b"
    Public Const LocalPosR As String = "C:\pos\pos-r"
    Public ReadOnly SampleDate As New Date(2024, 3, 5)

    ' Totals of the sample day, worked out by hand from the records in DayRecords.
    ' Order headers, 46-53 and 54-61: A 150 + 24, B 55 + 6, C (open) 85 + 10.80, D 0 + 0.
    Public Const SubTotal As Decimal = 290D
    Public Const Iva As Decimal = 40.8D
    Public Const Total As Decimal = 330.8D
    ' Guests (28-29) of tendered orders only (St "1"): A 2 + B 3 + D 1. Open C's 4 are not counted.
    Public Const Guests As Integer = 6
    ' Quantities (29) of non-void item lines: A 3 tacos, B 1 + 1, C 1 + 1.
    Public Const Items As Decimal = 7D
    ' Orders with a folio (95-98) or a subtotal: A, B, and C (85.00). D has neither.
    Public Const Checks As Integer = 3
    ' Change (70-77) of tendered orders: A pays 200.00 cash for 174.00.
    Public Const Change As Decimal = 26D
    ' Tip (62-69 of tender lines): B's card line.
    Public Const Tips As Decimal = 10D
    ' Amounts (70-77) of the 91 and 92 tender lines: A's cash 174.00; B's card 61.00 + 10.00 tip.
    Public Const Pay91 As Decimal = 174D
    Public Const Pay92 As Decimal = 71D
    ' Items of open order C: 50.00 + 35.00.
    Public Const Open As Decimal = 85D
    ' Voids (V at 30): display status "1" is cancelled (B's 20.00). Blank is a correction
    ' (A's 20.00 and D's 50.00).
    Public Const Cancelled As Decimal = 20D
    Public Const Corrections As Decimal = 70D
    ' POS-B: tax tables 1 = 16.00 % and 2 = 8.00 %, company name and exchange rate.
    Public Const TaxRate1 As Decimal = 16D
    Public Const TaxRate2 As Decimal = 8D
    Public Const Company As String = "TAQUERIA DEMO"
    Public Const ExchangeRate As String = "17.50"

    ''' <summary>
    ''' Header, orders A to D and their lines. A record's pointer is its 1-based line number,
    ''' and the queue header is line 1.
    ''' </summary>
    Public Function DayRecords(day As Date) As List(Of String)
        Return New List(Of String) From {
            QueHeader(day, "0104", 15),
            Order(day, 2, "000101", 2, "0101", "PEÑA  ", "1", 150D, 24D, 200D, 26D, "00NQ", 3, 5),
            Trans(day, 3, 2, "000101", "10001", "TACOS", 3, 150D, "1"),
            Trans(day, 4, 2, "000101", "10002", "REFRESCO", 1, 20D, "1", void:=True, display:=" "),
            Trans(day, 5, 2, "000101", "91101", "EFECTIVO", 1, 174D, tender:="1"),
            Order(day, 6, "000102", 3, "0102", "LUIS  ", "1", 55D, 6D, 71D, 0D, "00NR", 7, 10),
            Trans(day, 7, 6, "000102", "10003", "PASTEL", 1, 35D, "2", server:="0102"),
            Trans(day, 8, 6, "000102", "10002", "REFRESCO", 1, 20D, "1", void:=True, server:="0102"),
            Trans(day, 9, 6, "000102", "10002", "REFRESCO", 1, 20D, "1", server:="0102"),
            Trans(day, 10, 6, "000102", "92101", "TARJETA", 1, 71D, tender:="2", tip:=10D, server:="0102"),
            Order(day, 11, "000103", 4, "0101", "PEÑA  ", " ", 85D, 10.8D, 0D, 0D, "    ", 12, 13),
            Trans(day, 12, 11, "000103", "10001", "TACOS", 1, 50D, "1"),
            Trans(day, 13, 11, "000103", "10003", "PASTEL", 1, 35D, "2"),
            Order(day, 14, "000104", 1, "0102", "LUIS  ", "1", 0D, 0D, 0D, 0D, "    ", 15, 15),
            Trans(day, 15, 14, "000104", "10001", "TACOS", 1, 50D, "1", void:=True, display:=" ", server:="0102")}
    End Function

    ''' <summary>Writes the sample day's queue as folder\fileNameOfQueue.</summary>
    Public Sub WriteDay(folder As String, fileNameOfQueue As String, day As Date)
        WriteQue(IO.Path.Combine(folder, fileNameOfQueue), DayRecords(day))
    End Sub

    ''' <summary>Writes records as a queue file, with two Ctrl-Z filler records at the end.</summary>
    Public Sub WriteQue(fileName As String, records As IEnumerable(Of String))
        Dim filler As New String(ChrW(26), 126)
        Dim text As New System.Text.StringBuilder
        For Each r In records.Concat({filler, filler})
            If r.Length <> 126 Then Throw New ArgumentException("Record is not 126 characters: " & r)
            text.Append(r).Append(vbCrLf)
        Next
        IO.File.WriteAllText(fileName, text.ToString, System.Text.Encoding.GetEncoding(850))
    End Sub

    ''' <summary>Returns record with text put at its 1-based position.</summary>
    Public Function Put(record As String, pos As Integer, text As String) As String
        Return record.Remove(pos - 1, text.Length).Insert(pos - 1, text)
    End Function

    ''' <summary>A blank 126-character record with each (position, text) pair put in.</summary>
    Public Function Rec(ParamArray posText() As Object) As String
        Dim r As New String(" "c, 126)
        For i = 0 To posText.Length - 1 Step 2
            r = Put(r, CInt(posText(i)), CStr(posText(i + 1)))
        Next
        Return r
    End Function

    ''' <summary>An amount field, 8 characters right-aligned: 150 gives "  150.00".</summary>
    Public Function Amt(d As Decimal) As String
        Return d.ToString("0.00", System.Globalization.CultureInfo.InvariantCulture).PadLeft(8)
    End Function

    ' A pointer is five digits: the first goes to position 16, the other four to 1-4.
    Private Function Ptr(n As Integer) As String
        Return If(n = 0, Space(5), n.ToString("00000"))
    End Function

    Private Function PutPtr(record As String, n As Integer) As String
        Return Put(Put(record, 1, Ptr(n).Substring(1)), 16, Ptr(n).Substring(0, 1))
    End Function

    ''' <summary>The queue header record (strR03): state, file name, start date and time.</summary>
    Public Function QueHeader(day As Date, lastOrder As String, lastPointer As Integer) As String
        Return Rec(1, "0001", 6, "OPEN ", 11, "ORDER   QUE", 31, "060000", 41, day.ToString("MMddyy"),
                   51, "ARGUS.COM", 81, day.AddDays(1).ToString("MMddyy"), 87, "0500",
                   91, "TAQUERIA", 101, lastOrder, 105, "DEMO", 121, Ptr(lastPointer))
    End Function

    ''' <summary>
    ''' An order header record (strR01), type 0. tendered is "1", or " " for an open order. A
    ''' transaction pointer of 0 is left blank.
    ''' </summary>
    Public Function Order(day As Date, pointer As Integer, orderNo As String, guests As Integer, server As String,
                          serverName As String, tendered As String, charges As Decimal, tax As Decimal,
                          credits As Decimal, change As Decimal, folio40 As String,
                          firstTrans As Integer, lastTrans As Integer) As String
        Return PutPtr(Rec(5, "1300", 9, "0", 10, day.ToString("MMddyy"), 17, "01", 19, "01", 21, orderNo,
                          27, "1", 28, guests.ToString("00"), 30, serverName, 40, tendered, 41, "0", 42, "0", 43, "1",
                          46, Amt(charges) & Amt(tax) & Amt(credits) & Amt(change), 78, "0", 79, "0",
                          91, server, 95, folio40, 112, Ptr(firstTrans) & Ptr(lastTrans), 122, "^", 123, "1330"),
                      pointer)
    End Function

    ''' <summary>
    ''' A transaction record (strR02), type 1, of the order at orderPointer. Its previous pointer
    ''' (112-116) is the record before it. Tender lines (PLU 9xxxx) carry a tender code and the
    ''' tip at 62-69.
    ''' </summary>
    Public Function Trans(day As Date, pointer As Integer, orderPointer As Integer, orderNo As String, plu As String,
                          desc As String, qty As Integer, amount As Decimal, Optional taxCode As String = " ",
                          Optional void As Boolean = False, Optional display As String = "1",
                          Optional tender As String = "0", Optional tip As Decimal = 0D,
                          Optional server As String = "0101", Optional newDay As String = " ") As String
        Dim r = Rec(5, "1305", 9, "1", 10, day.ToString("MMddyy"), 17, "01", 19, "01", 21, orderNo, 27, "1",
                    28, "s", 29, qty.ToString, 30, If(void, "V", " "), 31, plu, 37, desc.PadRight(8),
                    70, Amt(amount), 78, taxCode, 79, display, 80, tender, 81, "0", 82, "0", 83, Amt(amount),
                    91, server, 95, server, 99, "0001", 112, Ptr(pointer - 1) & Ptr(orderPointer), 122, newDay,
                    123, If(void, server, "    "))
        If tip <> 0D Then r = Put(r, 62, Amt(tip))
        Return PutPtr(r, pointer)
    End Function

    ''' <summary>
    ''' Writes POS-B: company and tax tables, a terminal, its LAN ticket lines, the PLUs of the
    ''' sample day (with their tax table) and its two employees. rate1 replaces the 16 % of table 1.
    ''' </summary>
    Public Sub WritePosB(fileName As String, Optional rate1 As Decimal = TaxRate1)
        Dim recs As New List(Of Byte()) From {
            PosRec(1, "001601" & Space(16), 23, Company.PadRight(19), 181, LE(CInt(rate1 * 100), 2),
                   183, LE(CInt(TaxRate2 * 100), 2), 219, LE(1750, 3)),
            PosRec(1, "17001 ", 23, "CAJA 1".PadRight(24)),
            PosRec(1, "0017", 15, "01", 23, "LINEA 1".PadRight(24), 47, "SEGUNDA LINEA DEL TICKET", 71, "LINEA 3".PadRight(24),
                   95, "LINEA 4".PadRight(24), 119, "127.0.0.1".PadRight(24)),
            Plu("10001", "TACOS", 50D, 1), Plu("10002", "REFRESCO", 20D, 1), Plu("10003", "PASTEL", 35D, 2),
            Plu("91101", "EFECTIVO", 0D, 0), Plu("91102", "DOLARES", 17.5D, 0), Plu("92101", "TARJETA", 0D, 0),
            Emp("0101", "ANA PENA", 1), Emp("0102", "LUIS", 2)}
        IO.File.WriteAllBytes(fileName, recs.SelectMany(Function(b) b).ToArray())
    End Sub

    ' PLU record: "18" and the PLU, long name at 23, short at 47, tax table at 83, price in
    ' hundredths at 123.
    Private Function Plu(code As String, name As String, price As Decimal, taxTable As Byte) As Byte()
        Return PosRec(1, "18" & code, 23, name.PadRight(24), 47, name.PadRight(8), 83, {taxTable},
                      123, LE(CInt(price * 100), 4))
    End Function

    ' Employee record: "19", the number, sub-record "0001" at 19, long name at 23, short at 47,
    ' class at 75.
    Private Function Emp(num As String, name As String, classCode As Byte) As Byte()
        Return PosRec(1, "19" & num & Space(12) & "0001", 23, name.PadRight(24), 47, name.PadRight(12), 75, {classCode})
    End Function

    ''' <summary>A 256-byte record, zeros but for each (position, text or bytes) pair.</summary>
    Public Function PosRec(ParamArray posData() As Object) As Byte()
        Dim rec(255) As Byte
        For i = 0 To posData.Length - 1 Step 2
            Dim b As Byte() = If(TypeOf posData(i + 1) Is String,
                                 System.Text.Encoding.ASCII.GetBytes(CStr(posData(i + 1))), CType(posData(i + 1), Byte()))
            b.CopyTo(rec, CInt(posData(i)) - 1)
        Next
        Return rec
    End Function

    ''' <summary>value as n little-endian bytes.</summary>
    Public Function LE(value As Integer, n As Integer) As Byte()
        Return Enumerable.Range(0, n).Select(Function(k) CByte((value >> (8 * k)) And &HFF)).ToArray()
    End Function

End Module
