' z7za: a stand-in for 7-Zip's command line 7za.exe, for SncToSft on Linux under Mono. It hands
' the archive work to Debian's p7zip (7za) and uses names the way the program's own Mono File calls
' see them: a Windows name such as C:\Pos\TMP\X is one literal name in the working folder.
Module Program

    ''' <summary>
    ''' Runs the command the program gives, "a" (add) or "e" (extract), and returns its exit code.
    ''' </summary>
    Function Main(args As String()) As Integer
        Dim strTempDir As String = Path.Combine(Path.GetTempPath(), "z7za-" & Guid.NewGuid().ToString("N"))
        Try
            Dim lstSwitches As New List(Of String)
            Dim lstNames As New List(Of String)
            Dim strDest As String = ""
            For Each strArg As String In args
                If strArg.StartsWith("-o", StringComparison.OrdinalIgnoreCase) Then
                    strDest = FixUncName(strArg.Substring(2))
                ElseIf strArg.StartsWith("-") Then
                    lstSwitches.Add(strArg)
                Else
                    lstNames.Add(strArg)
                End If
            Next
            Dim strArchive As String = Path.GetFullPath(FixUncName(lstNames(1)))
            Dim lstFiles As List(Of String) = lstNames.Skip(2).ToList()
            Directory.CreateDirectory(strTempDir)
            If lstNames(0).ToLowerInvariant() = "a" Then
                Return AddFiles(lstSwitches, strArchive, lstFiles, strTempDir)
            End If
            If Not File.Exists(strArchive) Then
                Console.Error.WriteLine("ERROR: cannot find archive " & lstNames(1))
                Return 2
            End If
            Return ExtractFiles(lstSwitches, strArchive, lstFiles, strDest, strTempDir)
        Catch ex As Exception
            Console.Error.WriteLine("ERROR: z7za: " & ex.Message)
            Return 2
        Finally
            Try
                If Directory.Exists(strTempDir) Then Directory.Delete(strTempDir, True)
            Catch
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Copies each file named to strTempDir under its base name and adds them from there to
    ''' strArchive. A missing file is left to 7za, which warns about it and exits with 1.
    ''' </summary>
    Function AddFiles(lstSwitches As List(Of String), strArchive As String, lstFiles As List(Of String), strTempDir As String) As Integer
        For i = 0 To lstFiles.Count - 1
            Dim strFile As String = FixUncName(lstFiles(i))
            Dim strBaseName As String = strFile.Substring(strFile.LastIndexOfAny({"\"c, "/"c}) + 1)
            If File.Exists(strFile) Then
                File.Copy(strFile, Path.Combine(strTempDir, strBaseName), True)
                lstFiles(i) = strBaseName
            Else
                lstFiles(i) = Path.GetFullPath(strFile)
            End If
        Next
        Return Run7za(lstSwitches.Concat({"a", strArchive}).Concat(lstFiles), strTempDir)
    End Function

    ''' <summary>
    ''' Extracts the files named (all when none is named, names matched without regard to case)
    ''' from strArchive into strTempDir, then moves each to the name strDest & "\" & its name.
    ''' </summary>
    Function ExtractFiles(lstSwitches As List(Of String), strArchive As String, lstFiles As List(Of String), strDest As String, strTempDir As String) As Integer
        Dim intExitCode As Integer = Run7za(lstSwitches.Concat({"-ssc-", "e", strArchive, "-o" & strTempDir}).Concat(lstFiles), Environment.CurrentDirectory)
        Dim strPrefix As String = strDest
        If strDest <> "" AndAlso Not strDest.EndsWith("\") AndAlso Not strDest.EndsWith("/") Then strPrefix = strDest & "\"
        For Each strFile As String In Directory.GetFiles(strTempDir)
            Dim strTarget As String = strPrefix & Path.GetFileName(strFile)
            Dim strTargetDir As String = Path.GetDirectoryName(strTarget)
            If strTargetDir <> "" Then Directory.CreateDirectory(strTargetDir)
            If File.Exists(strTarget) Then File.Delete(strTarget)
            File.Move(strFile, strTarget)
        Next
        Return intExitCode
    End Function

    ''' <summary>
    ''' Puts back the \\ of a UNC name, which Mono's shell-rule splitting of the arguments turns into \.
    ''' </summary>
    Function FixUncName(strName As String) As String
        If strName.StartsWith("\") AndAlso Not strName.StartsWith("\\") Then Return "\" & strName
        Return strName
    End Function

    ''' <summary>
    ''' Runs 7za in strDir with this stand-in's stdout and stderr, so its output reaches the program
    ''' directly, and returns its exit code.
    ''' </summary>
    Function Run7za(lstArgs As IEnumerable(Of String), strDir As String) As Integer
        Dim lstQuoted = lstArgs.Select(Function(strArg) """" & strArg.Replace("\", "\\").Replace("""", "\""") & """")
        Using p7za As Process = Process.Start(New ProcessStartInfo("7za", String.Join(" ", lstQuoted)) With {.UseShellExecute = False, .WorkingDirectory = strDir})
            p7za.WaitForExit()
            Return p7za.ExitCode
        End Using
    End Function

End Module
