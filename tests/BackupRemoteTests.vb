''' <summary>
''' Jobs 3 and 4: a day read from its backup zip (through the 7-Zip stand-in) and from a remote
''' POS server's share, through LoadOrderQue as the form calls it.
''' </summary>
Public Class BackupRemoteTests
    Implements IDisposable

    Private ReadOnly dir As New QueFolder()

    Public Sub New()
        ' The program starts z7za.exe from CurrentDir, as the build places it beside SncToSft.exe.
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "z7za.exe"), dir.File("z7za.exe"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        dir.Dispose()
    End Sub

    <Fact>
    Public Sub LoadOrderQue_BK_ReadsTheDayFromItsBackup()
        dir.WriteBackup(QueData.SampleDate)
        Assert.True(VarsSubsFuncs.LoadOrderQue(1, "", True, True, QueData.SampleDate.ToString("MMddyyyy"), True, False))
        Assert.True(VarsSubsFuncs.bolBKFile)
        Assert.Equal(QueData.SampleDate, VarsSubsFuncs.mDatFecOrder)
        Assert.Equal(QueData.Company, VarsSubsFuncs.mNombreEmpresa.Trim())
        Assert.Equal(QueData.SubTotal, CDec(VarsSubsFuncs.dtOrderRecs.Compute("Sum(Charges)", "")))
        Assert.False(VarsSubsFuncs.LoadOrderQue(1, "", True, True, "01012001", True, False))
        ' A damaged backup, whose failing entries fill 7-Zip's error output, does not hang the read.
        Dim strDamaged As String = dir.File("C:\BDrive\ZBack\BK01022001.ZIP")
        Using z = IO.Compression.ZipFile.Open(strDamaged, IO.Compression.ZipArchiveMode.Create)
            For i = 1 To 4000
                Using sw As New StreamWriter(z.CreateEntry("Order1.que").Open())
                    sw.Write("ABCDEFGH")
                End Using
            Next
        End Using
        ' Every entry's CRC (bytes 14-17 of the first header) is overwritten, so each one fails.
        Dim encLatin1 = Text.Encoding.GetEncoding(28591)
        Dim bytZip As Byte() = File.ReadAllBytes(strDamaged)
        File.WriteAllBytes(strDamaged, encLatin1.GetBytes(encLatin1.GetString(bytZip).Replace(encLatin1.GetString(bytZip, 14, 4), "XXXX")))
        Dim tskLoad = Threading.Tasks.Task.Run(Function() VarsSubsFuncs.LoadOrderQue(1, "", True, True, "01022001", True, False))
        Assert.True(tskLoad.Wait(60000), "7-Zip was left blocked")
    End Sub

    <Fact>
    Public Sub LoadOrderQue_Remote_ReadsTheServersShare()
        QueData.WriteDay(dir.Folder, "\\POS1\c\pos\order1.que", QueData.SampleDate)
        QueData.WritePosB(dir.File("\\POS1\c\pos\pos-b"))
        Assert.True(VarsSubsFuncs.LoadOrderQue(1, "POS1", False, False, "01012001", True, False))
        Assert.Equal("\\POS1\c\pos\order1.que", VarsSubsFuncs.mStrOrdSourceFile)
        Assert.Equal(QueData.Company, VarsSubsFuncs.mNombreEmpresa.Trim())
        Assert.Equal(QueData.SubTotal, CDec(VarsSubsFuncs.dtOrderRecs.Compute("Sum(Charges)", "")))
        Assert.False(VarsSubsFuncs.LoadOrderQue(1, "POS2", False, False, "01012001", True, False))
    End Sub

End Class
