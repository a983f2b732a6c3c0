''' <summary>
''' A fresh working folder for one test. Under Mono the program's Windows paths, such as
''' C:\pos\order1.que, are literal file names in the working folder, so File("C:\pos\pos-b") is
''' where the program looks. It also turns message boxes off (mBolAuto) and sets the invariant
''' culture. Dispose restores all of these and deletes the folder.
''' </summary>
Friend NotInheritable Class QueFolder
    Implements IDisposable

    Public ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "SncToSft." & Guid.NewGuid().ToString("N"))
    Private ReadOnly oldCwd As String = Environment.CurrentDirectory
    Private ReadOnly oldCurrentDir As String = Global.SncToSft.VarSubsFuncsPdv.CurrentDir
    Private ReadOnly oldAuto As Boolean = Global.SncToSft.VarSubsFuncsPdv.mBolAuto
    Private ReadOnly oldCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture

    Public Sub New()
        IO.Directory.CreateDirectory(Folder)
        Environment.CurrentDirectory = Folder
        Global.SncToSft.VarSubsFuncsPdv.CurrentDir = Folder
        Global.SncToSft.VarSubsFuncsPdv.mBolAuto = True
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
    End Sub

    Public Function File(name As String) As String
        Return IO.Path.Combine(Folder, name)
    End Function

    ''' <summary>Writes the sample day as C:\pos\order1.que and its C:\pos\pos-b.</summary>
    Public Sub WriteSampleDay()
        QueData.WriteDay(Folder, QueData.LocalQue, QueData.SampleDate)
        QueData.WritePosB(File(QueData.LocalPosB))
    End Sub

    ''' <summary>
    ''' Writes the day's backup C:\BDrive\ZBack\BK<MMddyyyy>.ZIP holding Order1.que and POS-B.
    ''' </summary>
    Public Sub WriteBackup(day As Date)
        Dim src As String = File("zip-" & day.ToString("yyyyMMdd"))
        IO.Directory.CreateDirectory(src)
        QueData.WriteDay(src, "Order1.que", day)
        QueData.WritePosB(IO.Path.Combine(src, "POS-B"))
        IO.Compression.ZipFile.CreateFromDirectory(src, File("C:\BDrive\ZBack\BK" & day.ToString("MMddyyyy") & ".ZIP"))
    End Sub

    ''' <summary>A label's number, as the program formats it.</summary>
    Public Shared Function Num(l As Windows.Forms.Label) As Decimal
        Return Decimal.Parse(l.Text, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Pumps messages until done, so the workers' ProgressChanged and RunWorkerCompleted run.</summary>
    Public Shared Sub WaitFor(done As Func(Of Boolean))
        Dim sw = Stopwatch.StartNew()
        While Not done()
            Assert.True(sw.Elapsed.TotalSeconds < 60, "timed out")
            Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>Raises a control's Click (or a form's Load) as Windows Forms does, so the Handles clauses run.</summary>
    Public Shared Sub Raise(target As Object, Optional name As String = "OnClick")
        target.GetType().GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, {GetType(EventArgs)}, Nothing).Invoke(target, {EventArgs.Empty})
    End Sub

    ''' <summary>Message boxes that AnswerDialogs closed.</summary>
    Public intBoxesClosed As Integer

    ''' <summary>
    ''' Starts a timer that answers the dialogs opened meanwhile: an Open dialog with strFile, a
    ''' name in the working folder, and a message box by closing it.
    ''' </summary>
    Public Function AnswerDialogs(strFile As String) As Windows.Forms.Timer
        Dim tmrAnswer As New Windows.Forms.Timer With {.Interval = 10}
        AddHandler tmrAnswer.Tick, Sub()
                                       Dim frmTop = Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).LastOrDefault()
                                       If frmTop Is Nothing Then Return
                                       If TypeName(frmTop) = "MessageBoxForm" Then
                                           frmTop.Close()
                                           intBoxesClosed += 1
                                       End If
                                       If frmTop.Text <> "Open" Then Return
                                       Dim cboName = frmTop.Controls.OfType(Of Windows.Forms.ComboBox).First(Function(c) c.DropDownStyle = Windows.Forms.ComboBoxStyle.DropDown)
                                       Dim btnOpen = frmTop.Controls.OfType(Of Windows.Forms.Button).First(Function(c) c.Text = "Open")
                                       ' The working folder first, then the file in it.
                                       cboName.Text = Folder
                                       btnOpen.PerformClick()
                                       cboName.Text = strFile
                                       btnOpen.PerformClick()
                                   End Sub
        tmrAnswer.Start()
        Return tmrAnswer
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.CurrentDirectory = oldCwd
        Global.SncToSft.VarSubsFuncsPdv.CurrentDir = oldCurrentDir
        Global.SncToSft.VarSubsFuncsPdv.mBolAuto = oldAuto
        Threading.Thread.CurrentThread.CurrentCulture = oldCulture
        Try
            IO.Directory.Delete(Folder, True)
        Catch
        End Try
    End Sub

End Class
