''' <summary>
''' The note printer settings. strNQuePrnFile holds one setting per line, in the order the module
''' declares them: strPrnCfg, mPrnPort, mPrnTCPIP, mPrnTCPPort, mPrnBaud, mPrnPari, mPrnStop,
''' mPrnData, mPrnConnStr, mPrnTerminal. Opening the form reads the file into those fields;
''' Guardar writes the boxes back to the fields and the file.
''' </summary>
Public Class NQuePrintCfg

    Private Sub NQuePrintCfg_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LeePrnCfg()

        TxbPrnCfg.Text = strPrnCfg
        TxbPrnPort.Text = mPrnPort
        TxbPrnTCPIP.Text = mPrnTCPIP
        TxbPrnTCPPort.Text = mPrnTCPPort
        TxbPrnBaud.Text = mPrnBaud
        TxbPrnPari.Text = mPrnPari
        TxbPrnStop.Text = mPrnStop
        TxbPrnData.Text = mPrnData
        TxbPrnConnStr.Text = mPrnConnStr
        TxbPrnTerminal.Text = mPrnTerminal
    End Sub

    Private Sub BtnGuardar_Click(sender As Object, e As EventArgs) Handles BtnGuardar.Click
        strPrnCfg = TxbPrnCfg.Text
        mPrnPort = TxbPrnPort.Text
        mPrnTCPIP = TxbPrnTCPIP.Text
        mPrnTCPPort = TxbPrnTCPPort.Text
        mPrnBaud = TxbPrnBaud.Text
        mPrnPari = TxbPrnPari.Text
        mPrnStop = TxbPrnStop.Text
        mPrnData = TxbPrnData.Text
        mPrnConnStr = TxbPrnConnStr.Text
        mPrnTerminal = TxbPrnTerminal.Text

        GuardaPrnCfg()
    End Sub

    ''' <summary>
    ''' A missing file leaves the fields as they are. A file with fewer than ten lines shows the
    ''' error; the fields read before the missing line stay applied.
    ''' </summary>
    Public Sub LeePrnCfg()
        If Not File.Exists(strNQuePrnFile) Then
            Exit Sub
        End If

        Try
            Dim arySettings As String() = File.ReadAllLines(strNQuePrnFile)
            strPrnCfg = arySettings(0)
            mPrnPort = arySettings(1)
            mPrnTCPIP = arySettings(2)
            mPrnTCPPort = arySettings(3)
            mPrnBaud = arySettings(4)
            mPrnPari = arySettings(5)
            mPrnStop = arySettings(6)
            mPrnData = arySettings(7)
            mPrnConnStr = arySettings(8)
            mPrnTerminal = arySettings(9)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the same ten-line layout that LeePrnCfg reads, so the two must change together.
    ''' </summary>
    Public Sub GuardaPrnCfg()
        Try
            Dim swPrn As New StreamWriter(strNQuePrnFile, False)
            swPrn.WriteLine(strPrnCfg)
            swPrn.WriteLine(mPrnPort)
            swPrn.WriteLine(mPrnTCPIP)
            swPrn.WriteLine(mPrnTCPPort)
            swPrn.WriteLine(mPrnBaud)
            swPrn.WriteLine(mPrnPari)
            swPrn.WriteLine(mPrnStop)
            swPrn.WriteLine(mPrnData)
            swPrn.WriteLine(mPrnConnStr)
            swPrn.WriteLine(mPrnTerminal)
            swPrn.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
