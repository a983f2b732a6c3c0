''' <summary>
''' A working folder (QueFolder) with the SQL Server stand-in running in it on a free port, and the
''' branch settings pointing at it. Dispose stops the stand-in and restores the settings.
''' </summary>
Friend NotInheritable Class SqlStandIn
    Implements IDisposable

    Public ReadOnly Dir As New QueFolder()
    Public ReadOnly Port As Integer
    Private proc As Process

    Public Sub New()
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Port = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
        Start()
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "z7za.exe"), Dir.File("z7za.exe"), True)
        Global.SncToSft.VarsSubsFuncs.Read_regs(0)
        Global.SncToSft.VarSubsFuncsPdv.mStrSQLPdvSvr = "localhost\sqlexpress," & Port
    End Sub

    ''' <summary>The main window, its server field (which sets mStrSQLPdvSvr) pointing at the stand-in.</summary>
    Public Function NewForm() As Global.SncToSft.SncToSft
        Dim frm As New Global.SncToSft.SncToSft()
        frm.TxbSQLPdv.Text = "localhost\sqlexpress," & Port
        Return frm
    End Function

    ''' <summary>Starts the stand-in in the working folder and waits until it listens.</summary>
    Public Sub Start()
        Dim psi As New ProcessStartInfo("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SqlServer.exe") & """ --port " & Port) With {
            .WorkingDirectory = Dir.Folder, .UseShellExecute = False, .RedirectStandardOutput = True}
        proc = Process.Start(psi)
        Assert.StartsWith("listening", proc.StandardOutput.ReadLine())
    End Sub

    Public Sub [Stop]()
        If proc IsNot Nothing AndAlso Not proc.HasExited Then proc.Kill() : proc.WaitForExit()
    End Sub

    ''' <summary>Runs one statement in database strDb, as the program connects.</summary>
    Public Function Scalar(strDb As String, strSql As String) As Object
        Using conn As New SqlClient.SqlConnection("Server=localhost\sqlexpress," & Port & ";uid=sa;pwd=x;database=" & strDb)
            conn.Open()
            Return New SqlClient.SqlCommand(strSql, conn).ExecuteScalar()
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        [Stop]()
        Global.SncToSft.VarsSubsFuncs.Read_regs(0)
        Dir.Dispose()
    End Sub

End Class
