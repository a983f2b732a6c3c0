' Runs a 7-Zip command-line executable, z7za.exe in CurrentDir, to extract or compress archives,
' and moves data between DataTables and delimited text files. Each 7-Zip wrapper calls
' GetResources when that executable is absent, clears the module-level message fields, starts the
' process with all three streams redirected, drains its output, stores the exit code in mExitCode
' and returns True for exit code 0 or 1. FillSKUDatatable calls GetSKUValues for each row, which
' parses a fixed-width record into module-level fields that the caller reads straight back, so the
' two calls must stay paired in that order. Message boxes in every method are suppressed while
' mBolAuto is set.
Imports System.IO
Imports System.Text


Partial Module VarsSubsFuncs

    ''' <summary>
    ''' Extracts only order1.que, pos-b, pos-b.xxx, sku-b and sku-b.xxx from strFile. The "e"
    ''' command drops folder paths, -y answers every prompt with yes so existing files are
    ''' overwritten, and -bb3 makes 7-Zip log each file it processes into mStr7zMsg.
    ''' </summary>
    Public Function ExtractPosFilesWith7z(strFile As String, strDest As String) As Boolean
        Try
            'No existe 7zip, lo obtiene
            If Not IO.File.Exists(CurrentDir & "\z7za.exe") Then
                GetResources()
            End If

            Dim mP7z As New Process
            Dim strArgs As String
            ' Both message fields are cleared first, so after the call they hold only this run's
            ' output.
            mStr7zMsg = String.Empty
            mStr7zMsgError = String.Empty

            'Argumentos
            strArgs = "-y -bb3 e """ + strFile + """ -o""" + strDest + """ order1.que pos-b pos-b.xxx sku-b sku-b.xxx"

            'Arrancar el proceso 7zip
            mP7z.StartInfo.Arguments = strArgs
            mP7z.StartInfo.WindowStyle = ProcessWindowStyle.Minimized
            mP7z.StartInfo.RedirectStandardOutput = True
            mP7z.StartInfo.RedirectStandardError = True
            mP7z.StartInfo.RedirectStandardInput = True
            ' UseShellExecute must be False for the standard streams to be redirected.
            mP7z.StartInfo.UseShellExecute = False

            ' A full path is given, so the executable in CurrentDir is the one started.
            mP7z.StartInfo.FileName = CurrentDir + "\z7za.exe"
            mP7z.StartInfo.WorkingDirectory = CurrentDir
            mP7z.StartInfo.Verb = "runas"
            mP7z.StartInfo.CreateNoWindow = True

            ' If the executable still cannot be started, Start throws and the Catch below returns
            ' False.
            mP7z.Start()

            ' Standard input is redirected, but nothing is ever written to it; it is only closed
            ' after both output streams reach their end.
            Dim writer As StreamWriter = mP7z.StandardInput
            Dim reader As StreamReader = mP7z.StandardOutput
            Dim reader2 As StreamReader = mP7z.StandardError

            ' Both redirected streams are read to their end before WaitForExit, standard output on
            ' a task of its own, so 7-Zip is never left blocked on a full pipe.
            Dim tskOutput As Task = Task.Run(Sub()
                                                 ' This loop runs on a pool thread and is the only
                                                 ' writer of mStr7zMsg during the run, while the
                                                 ' calling thread is the only writer of
                                                 ' mStr7zMsgError.
                                                 While Not reader.EndOfStream
                                                     Dim linea As String = reader.ReadLine
                                                     mStr7zMsg += linea + vbNewLine

                                                 End While
                                             End Sub)

            ' Standard error is drained on the calling thread at the same time as standard output
            ' is drained on the task.
            While Not reader2.EndOfStream
                Dim linea As String = reader2.ReadLine
                mStr7zMsgError += linea + vbNewLine
            End While
            ' Wait makes sure mStr7zMsg is complete before the exit code is read; an exception
            ' inside the task comes back here as an AggregateException and is handled by the
            ' Catch.
            tskOutput.Wait()

            writer.Close()


            ' ExitCode can only be read once the process has exited, so WaitForExit must come
            ' before it.
            mP7z.WaitForExit()

            ' mExitCode is module-level and stays readable after the call; if an exception occurs
            ' earlier it still holds the previous run's code.
            mExitCode = mP7z.ExitCode
            mP7z.Close()

            ' 7-Zip exits with 0 for success and 1 for a non-fatal warning, and both count as
            ' success here; any other code, such as 2, returns False.
            If mExitCode = 0 Then
                Return True
            ElseIf mExitCode = 1 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ' Any failure, including a missing or unstartable executable, ends here with False.
            If Not mBolAuto Then MsgBox("Error Zip: " + ex.Message)

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns whatever ExtractFlatWith7z returns, so the archive is extracted without its folder
    ''' structure.
    ''' </summary>
    Public Function ExtractAllFrom7z(strZipname As String, strTargetDir As String) As Boolean
        Try
            ExtractAllFrom7z = ExtractFlatWith7z(strZipname, strTargetDir)
        Catch ex As Exception
            ExtractAllFrom7z = False
        End Try
    End Function

    'Comprimir archivos
    Public Function AddTo7z(strZipname As String, strFiles As String) As Boolean
        Try
            ' Returns whatever CompressFilesTo7z returns.
            AddTo7z = CompressFilesTo7z(strZipname, strFiles)
        Catch ex As Exception
            AddTo7z = False
        End Try
    End Function

    ''' <summary>
    ''' The "a" command adds strFiles to the archive strZipname and creates the archive when it is
    ''' missing. -mx9 selects the highest compression level and -mmt30 allows up to 30 threads.
    ''' Because -bb3 is not passed, mStr7zMsg gets 7-Zip's default, shorter log.
    ''' </summary>
    Public Function CompressFilesTo7z(strZipname As String, strFiles As String) As Boolean
        Try
            'No existe 7zip, lo obtiene
            If Not IO.File.Exists(CurrentDir & "\z7za.exe") Then
                GetResources()
            End If

            Dim mP7z As New Process
            Dim strArgs As String
            mStr7zMsg = String.Empty
            mStr7zMsgError = String.Empty

            ' strFiles is quoted as one argument, so it holds a single path or wildcard; for
            ' example "C:\a.7z" and "C:\d\*.txt" give: a -mmt30 -mx9 "C:\a.7z" "C:\d\*.txt".
            strArgs = "a -mmt30 -mx9 """ + strZipname + """ """ + strFiles + """"

            'Arrancar el proceso 7zip para comprimir
            mP7z.StartInfo.Arguments = strArgs
            mP7z.StartInfo.WindowStyle = ProcessWindowStyle.Minimized
            mP7z.StartInfo.RedirectStandardOutput = True
            mP7z.StartInfo.RedirectStandardError = True
            mP7z.StartInfo.RedirectStandardInput = True
            mP7z.StartInfo.UseShellExecute = False

            mP7z.StartInfo.FileName = CurrentDir + "\z7za.exe"
            mP7z.StartInfo.WorkingDirectory = CurrentDir
            mP7z.StartInfo.Verb = "runas"
            mP7z.StartInfo.CreateNoWindow = True

            mP7z.Start()

            Dim writer As StreamWriter = mP7z.StandardInput
            Dim reader As StreamReader = mP7z.StandardOutput
            Dim reader2 As StreamReader = mP7z.StandardError

            ' Standard output is read on a task of its own, so 7-Zip is never left blocked on a
            ' full pipe.
            Dim tskOutput As Task = Task.Run(Sub()
                                                 While Not reader.EndOfStream
                                                     Dim linea As String = reader.ReadLine
                                                     mStr7zMsg += linea + vbNewLine

                                                 End While
                                             End Sub)

            While Not reader2.EndOfStream
                Dim linea As String = reader2.ReadLine
                mStr7zMsgError += linea + vbNewLine
            End While
            tskOutput.Wait()

            writer.Close()

            mP7z.WaitForExit()

            mExitCode = mP7z.ExitCode
            mP7z.Close()

            ' Same exit-code rule as the extract methods: 0 or 1 returns True, anything else
            ' returns False.
            If mExitCode = 0 Then
                Return True
            ElseIf mExitCode = 1 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            If Not mBolAuto Then MsgBox("Error Zip: " + ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Extracts every file from strFile straight into strDest with no subfolders; because of -y,
    ''' files with the same name from different archive folders overwrite each other.
    ''' </summary>
    Public Function ExtractFlatWith7z(strFile As String, strDest As String) As Boolean
        Try
            'No existe 7zip, lo obtiene
            If Not IO.File.Exists(CurrentDir & "\z7za.exe") Then
                GetResources()
            End If

            Dim mP7z As New Process
            Dim strArgs As String
            mStr7zMsg = String.Empty
            mStr7zMsgError = String.Empty

            'Argumentos
            '-bb3 show name of each file
            strArgs = "-y -bb3 e """ + strFile + """ -o""" + strDest + """"

            'Arrancar el proceso 7zip
            mP7z.StartInfo.Arguments = strArgs
            mP7z.StartInfo.WindowStyle = ProcessWindowStyle.Minimized
            mP7z.StartInfo.RedirectStandardOutput = True
            mP7z.StartInfo.RedirectStandardError = True
            mP7z.StartInfo.RedirectStandardInput = True
            mP7z.StartInfo.UseShellExecute = False

            ' Runs the same executable and stream handling as the other wrappers; only the
            ' argument string differs.
            mP7z.StartInfo.FileName = CurrentDir + "\z7za.exe"
            mP7z.StartInfo.WorkingDirectory = CurrentDir
            mP7z.StartInfo.Verb = "runas"
            mP7z.StartInfo.CreateNoWindow = True

            mP7z.Start()

            Dim writer As StreamWriter = mP7z.StandardInput
            Dim reader As StreamReader = mP7z.StandardOutput
            Dim reader2 As StreamReader = mP7z.StandardError

            ' Standard output is read on a task of its own, so 7-Zip is never left blocked on a
            ' full pipe.
            Dim tskOutput As Task = Task.Run(Sub()
                                                 While Not reader.EndOfStream
                                                     Dim linea As String = reader.ReadLine
                                                     mStr7zMsg += linea + vbNewLine

                                                 End While
                                             End Sub)

            While Not reader2.EndOfStream
                Dim linea As String = reader2.ReadLine
                mStr7zMsgError += linea + vbNewLine
            End While
            tskOutput.Wait()

            writer.Close()

            mP7z.WaitForExit()

            mExitCode = mP7z.ExitCode
            mP7z.Close()

            If mExitCode = 0 Then
                Return True
            ElseIf mExitCode = 1 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            If Not mBolAuto Then MsgBox("Error Zip: " + ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The "x" command keeps the archive's folder paths, so the tree is rebuilt under strDest; -y
    ''' overwrites existing files without asking.
    ''' </summary>
    Public Function ExtractFolderTreeWith7z(strFile As String, strDest As String) As Boolean
        Try
            'No existe 7zip, lo obtiene
            If Not IO.File.Exists(CurrentDir & "\z7za.exe") Then
                GetResources()
            End If

            Dim mP7z As New Process
            Dim strArgs As String
            mStr7zMsg = String.Empty
            mStr7zMsgError = String.Empty

            'Argumentos
            strArgs = "-y -bb3 x -r """ + strFile + """ -o""" + strDest + """"

            'Arrancar el proceso 7zip
            mP7z.StartInfo.Arguments = strArgs
            mP7z.StartInfo.WindowStyle = ProcessWindowStyle.Minimized
            mP7z.StartInfo.RedirectStandardOutput = True
            mP7z.StartInfo.RedirectStandardError = True
            mP7z.StartInfo.RedirectStandardInput = True
            mP7z.StartInfo.UseShellExecute = False

            mP7z.StartInfo.FileName = CurrentDir + "\z7za.exe"
            mP7z.StartInfo.WorkingDirectory = CurrentDir
            mP7z.StartInfo.Verb = "runas"
            mP7z.StartInfo.CreateNoWindow = True

            mP7z.Start()

            Dim writer As StreamWriter = mP7z.StandardInput
            Dim reader As StreamReader = mP7z.StandardOutput
            Dim reader2 As StreamReader = mP7z.StandardError

            ' Standard output is read on a task of its own, so 7-Zip is never left blocked on a
            ' full pipe.
            Dim tskOutput As Task = Task.Run(Sub()
                                                 While Not reader.EndOfStream
                                                     Dim linea As String = reader.ReadLine
                                                     mStr7zMsg += linea + vbNewLine

                                                 End While
                                             End Sub)

            While Not reader2.EndOfStream
                Dim linea As String = reader2.ReadLine
                mStr7zMsgError += linea + vbNewLine
            End While
            tskOutput.Wait()

            writer.Close()

            mP7z.WaitForExit()

            mExitCode = mP7z.ExitCode
            mP7z.Close()

            ' 0 or 1 returns True, any other exit code returns False.
            If mExitCode = 0 Then
                Return True
            ElseIf mExitCode = 1 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            If Not mBolAuto Then MsgBox("Error Zip: " + ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Set by GetSKUValues and read back by FillSKUDatatable right after each call.
    ''' </summary>
    Dim strUPC As String

    ''' <summary>
    ''' Rebuilds dtSKUDec from scratch on every call. Each row of dt must hold a key in column 0 and
    ''' the fixed-width record in column 1. Every column is a string except Precio, which is
    ''' Decimal.
    ''' </summary>
    Public Sub FillSKUDatatable(dt As DataTable)

        dtSKUDec = New DataTable
        dtSKUDec.Columns.Add("UPC")
        dtSKUDec.Columns.Add("Nombre Largo")
        dtSKUDec.Columns.Add("Nombre Corto")
        dtSKUDec.Columns.Add("PLU")
        dtSKUDec.Columns.Add("Unidad")
        dtSKUDec.Columns.Add("Precio", GetType(Decimal))
        dtSKUDec.Columns.Add("UPC Alterno")
        dtSKUDec.Columns.Add("Departamento")
        dtSKUDec.Columns.Add("Tabla IVA")
        dtSKUDec.Columns.Add("InPack")
        dtSKUDec.Columns.Add("Units")


        For Each rowi In dt.Rows
            ' The record goes in as strD and the key as strS; swapping them would slice the wrong
            ' text.
            GetSKUValues(rowi(1), rowi(0))
            Dim rowa As DataRow = dtSKUDec.NewRow
            ' These values are the module-level fields that GetSKUValues has just filled for this
            ' row.
            rowa("UPC") = strUPC
            rowa("Nombre Largo") = strLongDesc
            rowa("Nombre Corto") = strShortDes
            rowa("PLU") = strPlu
            rowa("Unidad") = strUnidad
            rowa("Precio") = strPrecio

            rowa("UPC Alterno") = strUPCAlt
            rowa("Departamento") = strDept
            rowa("Tabla IVA") = strTabIva
            rowa("InPack") = strInPack
            rowa("Units") = strUnits
            dtSKUDec.Rows.Add(rowa)

        Next

        ' UPC is a string column, so the sort is ordinal text order, which matches numeric order
        ' only for equal-width digit strings: "000000000012" sorts before "000000000100". ToTable
        ' replaces dtSKUDec with a sorted copy, and an empty table is left as it is.
        If dtSKUDec.Rows.Count > 0 Then
            dtSKUDec.DefaultView.Sort = "UPC ASC"
            dtSKUDec = dtSKUDec.DefaultView.ToTable()
        End If
    End Sub

    ''' <summary>
    ''' Splits one fixed-width record into module-level fields. strS must be at least 14 characters
    ''' long, so with the default empty strS the Substring call throws. Text fields go through
    ''' HexToStr and are trimmed, and numeric fields go through ConvertPOSRHextoDec.
    ''' </summary>
    Public Sub GetSKUValues(strD As String, Optional strS As String = "")
        ' Offsets are absolute positions in strD, since off0 is 0.
        Dim off0 = 0
        ' Takes characters 2 through 13 of the key; for example "AB123456789012XYZ" gives
        ' "123456789012".
        strUPC = strS.Substring(2, 12)
        strLongDesc = HexToStr(LeerPOStringHex(strD, off0 + 1, 24)).Trim
        strPlu = HexToStr(LeerPOStringHex(strD, off0 + 37, 5)).Trim 'primer caracter es dec codigo
        strUnidad = HexToStr(LeerPOStringHex(strD, off0 + 49, 6)).Trim
        strShortDes = HexToStr(LeerPOStringHex(strD, off0 + 73, 12)).Trim
        strUPCAlt = HexToStr(LeerPOStringHex(strD, off0 + 85, 12)).Trim
        ' The converted value is divided by 1000, so 12500 becomes 12.5.
        strPrecio = ConvertPOSRHextoDec(LeerPOStringHex(strD, off0 + 97, 4), 4, False) / 1000
        strTabIva = ConvertPOSRHextoDec(LeerPOStringHex(strD, off0 + 179, 1), 4, False).Trim
        strDept = ConvertPOSRHextoDec(LeerPOStringHex(strD, off0 + 187, 2), 4, False).Trim
        strPrice2 = ConvertPOSRHextoDec(LeerPOStringHex(strD, off0 + 193, 2), 4, False).Trim
        strPrice3 = ConvertPOSRHextoDec(LeerPOStringHex(strD, off0 + 197, 2), 4, False).Trim
        strPrice4 = ConvertPOSRHextoDec(LeerPOStringHex(strD, off0 + 201, 2), 4, False).Trim
        strPrice2Q = ConvertPOSRHextoDec(LeerPOStringHex(strD, off0 + 205, 1), 4, False).Trim
        strPrice3Q = ConvertPOSRHextoDec(LeerPOStringHex(strD, off0 + 207, 1), 4, False).Trim
        strPrice4Q = ConvertPOSRHextoDec(LeerPOStringHex(strD, off0 + 209, 1), 4, False).Trim
        strInPack = ConvertPOSRHextoDec(LeerPOStringHex(strD, off0 + 231, 1), 4, False).Trim
        strUnits = ConvertPOSRHextoDec(LeerPOStringHex(strD, off0 + 233, 1), 4, False).Trim

        ' Only PLU, alternate UPC, department, InPack and Units are checked; any value that is not
        ' numeric, including an empty one, is stored as an empty string.
        If Not IsNumeric(strPlu) Then strPlu = String.Empty
        If Not IsNumeric(strUPCAlt) Then strUPCAlt = String.Empty
        If Not IsNumeric(strDept) Then strDept = String.Empty
        If Not IsNumeric(strInPack) Then strInPack = String.Empty
        If Not IsNumeric(strUnits) Then strUnits = String.Empty
    End Sub

    'Guarda los datos de un DataTable en un archivo txt delimitado por comas
    Public Sub DataTable_To_TextExcel2(table As DataTable, path As String, header As Boolean, delimiter As Char)
        ' Fields containing the delimiter are wrapped in double quotes. The last column is written
        ' separately so no line ends with a delimiter. With no columns or no rows nothing is
        ' written.
        If table.Columns.Count > 0 AndAlso table.Rows.Count > 0 Then

            ' The StreamWriter overwrites any existing file at path.
            Using sw As New StreamWriter(path)

                'Agregar encabezados
                If header Then
                    ' Every column except the last is written followed by the delimiter; with a
                    ' single column this loop does not run, and only the last-column branch
                    ' writes.
                    For i As Integer = 0 To table.Columns.Count - 2
                        If table.Columns(i).ColumnName.Contains(delimiter) Then
                            sw.Write(""""c & table.Columns(i).ColumnName & """"c & delimiter)
                        Else
                            sw.Write(table.Columns(i).ColumnName & delimiter)
                        End If
                    Next

                    If table.Columns(table.Columns.Count - 1).ColumnName.Contains(delimiter) Then
                        ' The header line ends with a bare LF, Chr(10), not CRLF.
                        sw.Write(""""c & table.Columns(table.Columns.Count - 1).ColumnName & """"c & Chr(10))
                    Else
                        sw.Write(table.Columns(table.Columns.Count - 1).ColumnName & Chr(10))
                    End If
                End If

                'Agregar columnas
                For i As Integer = 0 To table.Rows.Count - 2
                    For j As Integer = 0 To table.Columns.Count - 2

                        If table.Rows(i)(j).ToString().Contains(delimiter) Then
                            ' With delimiter ',' the value a,b is written as "a,b" followed by the
                            ' delimiter.
                            sw.Write(""""c & table.Rows(i)(j).ToString() & """"c & delimiter)
                        Else
                            sw.Write(table.Rows(i)(j).ToString() & delimiter)
                        End If
                    Next

                    If table.Rows(i)(table.Columns.Count - 1).ToString().Contains(delimiter) Then
                        sw.Write(""""c & table.Rows(i)(table.Columns.Count - 1).ToString() & """"c & Chr(10))
                    Else
                        sw.Write((table.Rows(i)(table.Columns.Count - 1).ToString() + Chr(10)))
                    End If
                Next

                ' The last row is written here, so the file ends without a newline.
                For j As Integer = 0 To table.Columns.Count - 2
                    If table.Rows(table.Rows.Count - 1)(j).ToString().Contains(delimiter) Then
                        sw.Write(""""c & table.Rows(table.Rows.Count - 1)(j).ToString() & """"c & delimiter)
                    Else
                        sw.Write(table.Rows(table.Rows.Count - 1)(j).ToString() & delimiter)
                    End If
                Next

                If table.Rows(table.Rows.Count - 1)(table.Columns.Count - 1).ToString().Contains(delimiter) Then
                    sw.Write(""""c & table.Rows(table.Rows.Count - 1)(table.Columns.Count - 1).ToString() & """"c)
                Else
                    sw.Write(table.Rows(table.Rows.Count - 1)(table.Columns.Count - 1).ToString())
                End If
            End Using
        End If
    End Sub

    'Guarda los datos de un DataTable en un archivo txt delimitado por comas
    Public Sub DataTable_To_Text2(table As DataTable, path As String, header As Boolean, delimiter As Char)
        ' Instead of quoting, this writer turns every comma in every field into an apostrophe,
        ' whatever the delimiter is; for example 1,5 is written as 1'5. Text_To_DataTable2 turns
        ' apostrophes back into commas.
        If table.Columns.Count > 0 AndAlso table.Rows.Count > 0 Then
            Using sw As New StreamWriter(path)

                'Agregar encabezados
                If header Then
                    For i As Integer = 0 To table.Columns.Count - 2
                        sw.Write(table.Columns(i).ColumnName.Replace(",", "'") & delimiter)
                    Next
                    ' Lines end in a bare LF, and the final row has no line ending.
                    sw.Write(table.Columns(table.Columns.Count - 1).ColumnName.Replace(",", "'") & Chr(10))
                End If

                'Agregar columnas
                For i As Integer = 0 To table.Rows.Count - 2
                    For j As Integer = 0 To table.Columns.Count - 2
                        sw.Write(table.Rows(i)(j).ToString.Replace(",", "'") & delimiter)
                    Next
                    sw.Write((table.Rows(i)(table.Columns.Count - 1).ToString.Replace(",", "'") & Chr(10)))
                Next

                For j As Integer = 0 To table.Columns.Count - 2
                    sw.Write(table.Rows(table.Rows.Count - 1)(j).ToString.Replace(",", "'") & delimiter)
                Next

                sw.Write(table.Rows(table.Rows.Count - 1)(table.Columns.Count - 1).ToString.Replace(",", "'"))
            End Using
        End If
    End Sub

    'Lee los datos de un archivo txt delimitado y los guarda en un DataTable
    Public Function Text_To_DataTable2(path As String, delimitter As Char, header As Boolean) As DataTable
        Dim strContent As String = String.Empty
        Dim table As New DataTable
        If File.Exists(path) Then
            strContent = File.ReadAllText(path)
            ' That exact quoted literal is replaced with Unknown before any splitting.
            strContent = strContent.Replace("""&lt;unknown&gt;""", "Unknown")
        Else
            ' A missing file returns a table with no columns and no rows.
            Return table
        End If

        Dim lines As String() = strContent.Split(Chr(10))

        ' The column count comes from the first line. With header set, the names are taken from it
        ' with apostrophes turned back into commas; otherwise the columns are named column1,
        ' column2 and so on.
        For i As Integer = 0 To lines(0).Split(delimitter).Length - 1
            Dim data As String = lines(0).Split(delimitter)(i)
            table.Columns.Add(If(header, data.Replace("'", ","), ("column" & (i + 1))))
        Next

        ' Starting at 1 skips the header line. A file ending in LF would add one extra row with an
        ' empty first field, which the writers above never produce.
        For i As Integer = (If(header, 1, 0)) To lines.Length - 1
            Dim row As DataRow = table.NewRow()
            For j As Integer = 0 To lines(i).Split(delimitter).Length - 1
                ' Fields beyond the column count are dropped and reported, unless mBolAuto is set,
                ' and the row is still added. Without a header, the reported row number is i + 1,
                ' so the first line is row 1.
                If j <= (table.Columns.Count - 1) Then
                    row(j) = lines(i).Split(delimitter)(j).Replace("'", ",")

                Else
                    If Not mBolAuto Then MsgBox("The number of columns on row " & (i + (If(Not header, 1, 0))) & " is greater than the amount of columns in the " & (If(header, "header.", "first row.")))
                End If
            Next

            table.Rows.Add(row)
        Next

        Return table
    End Function

    'Lee los datos de un archivo txt delimitado y los guarda en un DataTable
    Public Function Text_To_DataTable(path As String, delimitter As Char, header As Boolean) As DataTable
        Dim table As DataTable = Nothing

        Using fieldParser As New Microsoft.VisualBasic.FileIO.TextFieldParser(path)
            fieldParser.TextFieldType = FileIO.FieldType.Delimited
            fieldParser.HasFieldsEnclosedInQuotes = True
            fieldParser.SetDelimiters(delimitter)

            Dim substrings As String()
            Dim blnColumnHeader As Boolean = True

            Dim dt As New DataTable
            While Not fieldParser.EndOfData
                substrings = fieldParser.ReadFields()

                Try
                    ' first row as column name
                    If blnColumnHeader Then
                        If header Then
                            For Each columnName As String In substrings
                                ' A repeated header name makes Columns.Add throw. Only
                                ' MalformedLineException is caught here, so that error, or a
                                ' record with more fields than columns, leaves the method.
                                dt.Columns.Add(New DataColumn(columnName, GetType(String)))
                            Next

                            blnColumnHeader = True
                        Else
                            For i As Integer = 1 To substrings.Length
                                dt.Columns.Add(New DataColumn(String.Format("Column_{0}", i), GetType(String)))
                            Next

                            blnColumnHeader = False
                        End If
                    End If

                    If Not blnColumnHeader Then
                        dt.Rows.Add(substrings.ToArray())
                    End If

                    blnColumnHeader = False
                Catch ex As FileIO.MalformedLineException
                    If Not mBolAuto Then MsgBox("Line " & ex.Message & "is not valid and will be skipped.")
                End Try
            End While

            ' The copy is taken while still inside the Using block and is what the function
            ' returns.
            table = dt.Copy()
        End Using

        Return table
    End Function

    ''' <summary>
    ''' Each field after the first is preceded by sepChar, so no line starts or ends with a
    ''' delimiter. WriteLine ends every line with the platform newline, unlike the LF-only writers
    ''' above, and header names are never quoted.
    ''' </summary>
    Public Sub DataTable_To_Text(table As DataTable, filename As String, header As Boolean, sepChar As String)
        ' StreamWriter
        Dim writer As StreamWriter = Nothing
        ' A write error is shown unless mBolAuto is set. Finally still closes the writer, so the
        ' file may be left partly written.
        Try
            ' Open file
            writer = New StreamWriter(filename)

            ' Variables
            Dim s As String = ""
            Dim builder As StringBuilder = New StringBuilder()

            ' Loop through all fields in the datatable and set the Column Names
            If header Then
                s = ""
                builder = New StringBuilder()
                For Each column As DataColumn In table.Columns
                    builder.Append(s).Append(column.ColumnName)
                    s = sepChar
                Next
                writer.WriteLine(builder.ToString())
            End If

            ' Output rows
            For Each row As DataRow In table.Rows
                s = ""
                builder = New StringBuilder()
                For Each column As DataColumn In table.Columns
                    ' A value that contains sepChar is quoted, so it stays one field.
                    If row(column.ColumnName).ToString.Contains(sepChar) Then
                        builder.Append(s).Append("""").Append(row(column.ColumnName)).Append("""")
                    Else
                        builder.Append(s).Append(row(column.ColumnName))
                    End If
                    s = sepChar
                Next
                writer.WriteLine(builder.ToString())
            Next
        Catch ex As Exception
            If Not mBolAuto Then MsgBox(ex.Message)
        Finally
            ' Dispose of writer
            If writer IsNot Nothing Then
                writer.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads four characters as base-40 digits, each worth its character code minus the code of
    ''' '0', weighted 64000, 1600, 40 and 1. The function has no As clause, so it returns an Object
    ''' holding a String.
    ''' </summary>
    Public Function ConvertirBase40aBase10(strBase40 As String)
        Dim strBase10 As String = String.Empty

        'Solo válidos primeros 4 bytes
        If strBase40 = "    " Then Return ""

        'solo válidos primeros 4 bytes
        strBase40 = strBase40.PadLeft(4, "0"c)
        Try
            Dim intPlace1 = Asc(strBase40.Substring(3, 1)) - Asc("0")
            Dim intPlace40 = Asc(strBase40.Substring(2, 1)) - Asc("0")
            Dim intPlace1600 = Asc(strBase40.Substring(1, 1)) - Asc("0")
            Dim intPlace64000 = Asc(strBase40.Substring(0, 1)) - Asc("0")

            ' Example: "0012" gives 0*64000 + 0*1600 + 1*40 + 2 = 42, returned as "000042".
            ' PadLeft never shortens the result, so "WWWW" (digit value 39 each) gives 2559999,
            ' seven characters.
            strBase10 = ((intPlace1) * 1 +
                    (intPlace40) * 40 +
                    (intPlace1600) * 1600 +
                    (intPlace64000) * 64000).ToString.PadLeft(6, "0"c)
        Catch ex As Exception
            strBase10 = String.Empty
        End Try

        Return strBase10
    End Function

End Module
