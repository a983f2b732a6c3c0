' Declares the form's shared state (a data file path, two data tables, a decimal array and a
' cancel flag) and handles its construction and disposal.
Imports System.Web
Imports Newtonsoft.Json
Imports System.Data.SqlClient
Imports System.Security.Cryptography

Partial Public Class SncToSft
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Private strDatFile As String = "C:\POS\NQue.dat"
    Private dtOrdQueRec As New DataTable()
    Private dtOrdQueTrans As New DataTable()
    ''' <summary>
    ''' The upper bound is 10, so the array holds 11 elements.
    ''' </summary>
    Private decLbl(10) As Decimal

    Private bolCancel As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally, so the base form is disposed even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
