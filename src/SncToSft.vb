Imports System.IO
Imports System.DirectoryServices
Imports System.Data
Imports System.Data.Sql
Imports Microsoft.VisualBasic
Imports Newtonsoft.Json

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class SncToSft
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CboSource As ComboBox
    Friend WithEvents ChkAutoSave As CheckBox
    Friend WithEvents BgwReadSQL As System.ComponentModel.BackgroundWorker
    Friend WithEvents BgwBackup As System.ComponentModel.BackgroundWorker
    Friend WithEvents BgwSave As System.ComponentModel.BackgroundWorker
    Friend WithEvents BtnRestore As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents ChkIvaNoInc As CheckBox
    Friend WithEvents TxbPctIva As TextBox
    Friend WithEvents Button2 As Button
    Friend WithEvents Button3 As Button

    'Form-wide vars.
    'Flags
    Dim bolReadOrder As Boolean
    'File(s). Order vars are txt
    'Data. We need to use datatables to *FAST* manipulate it.
    'For calculations
    ''' <summary>
    ''' Money is kept in Decimal so sums stay exact in base ten. For example, 0.1 plus 0.2 gives
    ''' exactly 0.3, where Double gives 0.30000000000000004.
    ''' </summary>
    Dim decOrdIva As Decimal
    Dim decOrdVtaTot As Decimal
    Dim decOrdPlus As Decimal
    Dim decOrdClientes As Decimal
    ''' <summary>
    ''' Decimal division by zero throws DivideByZeroException instead of returning infinity. An
    ''' average therefore needs a nonzero count first, such as when an empty day has zero customers.
    ''' </summary>
    Dim decOrdPromPlus As Decimal
    Dim decOrdPromClientes As Decimal
    Dim decOrdPromCta As Decimal
    Dim decTranSubT As Decimal
    Dim decTranIva As Decimal
    Dim decTranProp As Decimal
    Dim decTranTotal As Decimal
    Dim decTranReg As Decimal
    Dim decTranPlus As Decimal
    Dim decTranClientes As Decimal
    'New order approach
    Dim intNumCtas As Int32
    Dim intMetod As Integer
    Dim strStep As String
    Dim strSta As String
    Dim strDbName As String
    Dim strDbFile As String
    Dim dbPdvName As String
    ''' <summary>
    ''' String fields start as Nothing, not empty. VB concatenation and "=" treat Nothing as empty,
    ''' but calling a member such as Length on it throws.
    ''' </summary>
    Dim strErr As String
    'To control progress bars
    Dim pb1Max As Integer
    Dim pb2Max As Integer
    Dim pb1Val As Integer
    Dim pb2Val As Integer
    Dim decPagPagos As Decimal
    Dim decPagCambio As Decimal
    Dim decPagPagado As Decimal
    Dim decPagReg As Decimal
    Dim decAbierto As Decimal
    Dim decPropinas As Decimal
    Dim decCancelado As Decimal
    Dim decCorrecciones As Decimal
    ''' <summary>
    ''' Decimal fields start at zero when the form is created and keep their values between runs
    ''' until they are assigned again.
    ''' </summary>
    Dim _pay91Total As Decimal
    Dim _pay92Total As Decimal
    Dim _pay93Total As Decimal
    Dim _pay94Total As Decimal
    Dim _pay95Total As Decimal
    Dim _pay96Total As Decimal
    Dim _pay97Total As Decimal
    Dim _pay98Total As Decimal
    Dim _pay99Total As Decimal
    Dim decVtaAnt As Decimal

End Class
