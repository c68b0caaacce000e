' Holds the designer-side part of the mainscreen form: its controls, the fields its other methods
' share, the constructor and cleanup. Field initializers run when the form is created, so the
' connection object, datasets and tables exist before any event handler can run.
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports System.Data.OleDb
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class mainscreen
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods of this class handle these controls' events through Handles clauses.
    ''' </summary>
    Friend WithEvents cbGOV_inv As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btNewRef As System.Windows.Forms.Button
    Friend WithEvents txInv As System.Windows.Forms.TextBox
    Friend WithEvents txRef As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader17 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader20 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txInvoiceSR As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader21 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader23 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader28 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader31 As System.Windows.Forms.ColumnHeader

    Private DateIndex, DateIndex2, DateIndex3 As Integer
    ''' <summary>
    ''' Built from StrConn during construction, before InitializeComponent runs in the constructor
    ''' body.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    Dim sSQLrec As New DataSet
    Dim ds As New DataSet
    ''' <summary>
    ''' The tables start empty, while the row variables dr and dr2 start as Nothing until assigned.
    ''' </summary>
    Dim dt As New DataTable
    Dim dr As DataRow
    Dim dt2 As New DataTable
    Dim dr2 As DataRow
    Private AnyData() As String
    ''' <summary>
    ''' These query strings start as empty strings rather than Nothing.
    ''' </summary>
    Dim StrSqlControl As String = ""
    ' The government code the Search puts in StrSqlControl as @GovCode.
    Dim sGovCode As String = ""
    Dim StrSqlQControl As String = ""
    Dim StrSql3Control As String = ""
    Dim StrSql3Detail As String = ""
    Dim wItem As ListViewItem
    ''' <summary>
    ''' Unlike the other counters, sNCase starts at 1; Pre_Running starts at 0 and Pre_carrier as
    ''' Nothing.
    ''' </summary>
    Dim sNCase As Integer = 1
    Dim Pre_Running As Integer
    Dim Pre_carrier As String

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, and components is Nothing
        ' when the form holds no components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form's cleanup runs in every case, including finalization.
        MyBase.Dispose(disposing)
    End Sub
End Class
