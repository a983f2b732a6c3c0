' z7za: a stand-in for 7-Zip's command line 7za.exe, for SncToSft on Linux under Mono. It hands
' the archive work to Debian's p7zip (7za) and uses names the way the program's own Mono File calls
' see them: a Windows name such as C:\Pos\TMP\X is one literal name in the working folder, so entry
' E extracted "into folder D" becomes the file named D & "\" & E there (D\sub\E for x).
' e / x: 7za extracts into a private temp folder (names matched without regard to case), then the
' files are moved to those names. a: the files named are copied to a temp folder under their base
' names and added from there to the archive at the name given. Other commands go to 7za as given.
' 7za's output is passed through; the exit code is 7za's, or 2 for the stand-in's own failures.
Module Program
    Function Main(args As String()) As Integer
        Dim tmp = Path.Combine(Path.GetTempPath(), "z7za-" & Guid.NewGuid().ToString("N"))
        Try
            Dim sw As New List(Of String), pos As New List(Of String), dest As String = ""
            For Each a In args
                If a.StartsWith("-o", StringComparison.OrdinalIgnoreCase) Then
                    dest = Fix(a.Substring(2))
                ElseIf a.StartsWith("-") Then
                    sw.Add(a)
                Else
                    pos.Add(a)
                End If
            Next
            Dim cmd = If(pos.Count > 1, pos(0).ToLowerInvariant(), "")
            If cmd <> "e" AndAlso cmd <> "x" AndAlso cmd <> "a" Then Return Run(args, Environment.CurrentDirectory)
            Dim arc = Path.GetFullPath(Fix(pos(1))), rest = pos.Skip(2).ToList()
            Directory.CreateDirectory(tmp)
            If cmd = "a" Then
                For i = 0 To rest.Count - 1
                    Dim f = Fix(rest(i)), n = f.Substring(f.LastIndexOfAny({"\"c, "/"c}) + 1)
                    ' A missing file is left to 7za, which warns about it and exits with 1.
                    If File.Exists(f) Then File.Copy(f, Path.Combine(tmp, n), True) : rest(i) = n Else rest(i) = Path.GetFullPath(f)
                Next
                Return Run(sw.Concat({"a", arc}).Concat(rest), tmp)
            End If
            If Not File.Exists(arc) Then Console.Error.WriteLine("ERROR: cannot find archive " & pos(1)) : Return 2
            Dim rc = Run(sw.Concat({"-ssc-", cmd, arc, "-o" & tmp}).Concat(rest), Environment.CurrentDirectory)
            Dim pre = If(dest = "" OrElse dest.EndsWith("\") OrElse dest.EndsWith("/"), dest, dest & "\")
            For Each f In Directory.GetFiles(tmp, "*", SearchOption.AllDirectories)
                Dim t = pre & f.Substring(tmp.Length + 1).Replace("/", "\"), d = Path.GetDirectoryName(t)
                If d <> "" Then Directory.CreateDirectory(d)
                If File.Exists(t) Then File.Delete(t)
                File.Move(f, t)
            Next
            Return rc
        Catch ex As Exception
            Console.Error.WriteLine("ERROR: z7za: " & ex.Message)
            Return 2
        Finally
            Try
                If Directory.Exists(tmp) Then Directory.Delete(tmp, True)
            Catch
            End Try
        End Try
    End Function

    ' Mono splits the program's argument string by shell rules, which turn the \\ of a UNC name into \.
    Function Fix(s As String) As String
        Return If(s.StartsWith("\") AndAlso Not s.StartsWith("\\"), "\" & s, s)
    End Function

    ' 7za runs with this stand-in's stdout and stderr, so its output reaches the program directly.
    Function Run(a As IEnumerable(Of String), dir As String) As Integer
        Dim q = a.Select(Function(s) """" & s.Replace("\", "\\").Replace("""", "\""") & """")
        Using p = Process.Start(New ProcessStartInfo("7za", String.Join(" ", q)) With {.UseShellExecute = False, .WorkingDirectory = dir})
            p.WaitForExit()
            Return p.ExitCode
        End Using
    End Function
End Module
