' Stand-in for SQL Server for SncToSft's tests and runs; it is not SQL Server.
' Start, database files and the catalog of attached databases.
Module Server
    Public DataDir As String = "SqlData", Lk As New Object
    Public Dbs As New Dictionary(Of String, Db)(StringComparer.OrdinalIgnoreCase)
    Public ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    Sub Main(args As String())
        Dim port = 1433, schema As String = Nothing
        For i = 0 To args.Length - 2
            Select Case args(i)
                Case "--port" : port = CInt(args(i + 1))
                Case "--data" : DataDir = args(i + 1)
                Case "--schema" : schema = args(i + 1)
            End Select
        Next
        If schema Is Nothing Then schema = If(File.Exists("BDPdv.sql"), "BDPdv.sql", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BDPdv.sql"))
        Directory.CreateDirectory(DataDir)
        Dim m = OpenDb("master", Nothing)
        Dbs("master") = If(m, NewDb("master"))
        For Each n In CStr(If(Dbs("master").Ds.ExtendedProperties("dbs"), "")).Split({"|"c}, StringSplitOptions.RemoveEmptyEntries)
            Dim d = OpenDb(n, Nothing) : If d IsNot Nothing Then Dbs(n) = d
        Next
        If Not Dbs.ContainsKey("BDPdv") Then
            Dim d = NewDb("BDPdv"), s As New Session(Nothing) With {.CurDb = "BDPdv"}
            Dbs("BDPdv") = d
            For Each part In RegularExpressions.Regex.Split(File.ReadAllText(schema), "^\s*GO\s*$", RegularExpressions.RegexOptions.Multiline Or RegularExpressions.RegexOptions.IgnoreCase)
                s.RunSql(part, False, Nothing)
                If s.LastErr IsNot Nothing Then Console.Error.WriteLine(schema & ": " & s.LastErr) : Environment.Exit(1)
            Next
            d.Save() : SaveCatalog()
        End If
        Dim l As New TcpListener(IPAddress.Loopback, port)
        l.Start()
        Console.WriteLine("listening on 127.0.0.1:" & port)
        Do
            Dim c = l.AcceptTcpClient()
            Dim s As New Session(c)
            Dim t As New Thread(AddressOf s.Run) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub

    Function NewDb(n As String) As Db
        Return New Db With {.Name = n, .Ds = New DataSet(n)}
    End Function

    ' Reads a database (or backup) file; Nothing when it does not exist.
    Function OpenDb(n As String, f As String) As Db
        Dim d As New Db With {.Name = n, .Ds = New DataSet}
        f = If(f, d.File)
        If Not File.Exists(f) Then Return Nothing
        Using fs As New FileStream(f, FileMode.Open, FileAccess.Read)
            d.Ds.ReadXml(fs, XmlReadMode.ReadSchema)
        End Using
        Return d
    End Function

    Sub SaveCatalog()
        Dim m = Dbs("master")
        m.Ds.ExtendedProperties("dbs") = String.Join("|", Dbs.Keys.Where(Function(k) k <> "master"))
        m.Save()
    End Sub

    Function DbId(n As String) As Object
        Dim k = Dbs.Keys.ToList().FindIndex(Function(x) String.Equals(x, n, StringComparison.OrdinalIgnoreCase))
        Return If(k < 0, DBNull.Value, CObj(If(k = 0, 1, k + 4)))
    End Function
End Module

Class Db
    Public Name As String, Ds As DataSet
    ReadOnly Property File As String
        Get
            Return Path.GetFullPath(Path.Combine(DataDir, Name & ".mdf"))
        End Get
    End Property
    Sub Save()
        Ds.WriteXml(File, XmlWriteMode.WriteSchema)
    End Sub
End Class

' A column's SQL type: Ty is int, bigint, decimal, nvarchar, datetime, bit or float.
Class Col
    Public Name As String, Ty As String, N As Integer, S As Integer, Nul As Boolean = True, Id As Boolean

    Shared Function FromDc(dc As DataColumn) As Col
        Dim c = Spec(CStr(dc.ExtendedProperties("t")))
        c.Name = dc.ColumnName : c.Nul = dc.AllowDBNull : c.Id = dc.ExtendedProperties.ContainsKey("id")
        Return c
    End Function

    Shared Function Spec(t As String) As Col
        Dim p = t.Split("("c, ","c, ")"c)
        Return New Col With {.Ty = p(0), .N = If(p.Length > 1, CInt(p(1)), 0), .S = If(p.Length > 2 AndAlso p(2) <> "", CInt(p(2)), 0)}
    End Function

    Function Named(n As String) As Col
        Dim c = CType(MemberwiseClone(), Col)
        c.Name = n : Return c
    End Function

    Function SpecText() As String
        Return Ty & If(Ty = "decimal", "(" & N & "," & S & ")", If(Ty = "nvarchar", "(" & N & ")", ""))
    End Function

    Function NetType() As Type
        Select Case Ty
            Case "int" : Return GetType(Integer)
            Case "bigint" : Return GetType(Long)
            Case "decimal" : Return GetType(Decimal)
            Case "datetime" : Return GetType(DateTime)
            Case "bit" : Return GetType(Boolean)
            Case "float" : Return GetType(Double)
        End Select
        Return GetType(String)
    End Function

    ' The column type a computed value is sent as.
    Shared Function ForValue(name As String, v As Object) As Col
        Dim t = "nvarchar(4000)"
        If TypeOf v Is Integer OrElse IsDBNull(v) Then t = "int"
        If TypeOf v Is Long Then t = "bigint"
        If TypeOf v Is Decimal Then t = "decimal(38," & ((Decimal.GetBits(v)(3) >> 16) And 255) & ")"
        If TypeOf v Is DateTime Then t = "datetime"
        If TypeOf v Is Boolean Then t = "bit"
        If TypeOf v Is Double Then t = "float"
        Dim c = Spec(t) : c.Name = name : Return c
    End Function
End Class

Class SqlErr
    Inherits Exception
    Public Num As Integer, Cls As Byte = 16, More As SqlErr
    Sub New(num As Integer, msg As String, Optional more As SqlErr = Nothing)
        MyBase.New(msg) : Me.Num = num : Me.More = more
    End Sub
End Class
