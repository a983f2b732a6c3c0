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
