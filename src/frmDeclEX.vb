' Declares part of a Windows Forms class: its designer-placed controls, its instance-level
' data-access state and a constructor that builds the controls. Because the fields belong to the
' instance, every member of the partial class shares the same connection, data sets, table and
' row. Field initializers run before the constructor body, so the connection object exists before
' InitializeComponent is called.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Security
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices.Marshal

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDeclEX
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these are WithEvents fields, Handles clauses stay attached to whichever control each
    ''' field currently holds.
    ''' </summary>
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txAttorneyIDCard As System.Windows.Forms.ComboBox
    Friend WithEvents txReqFactName As System.Windows.Forms.ComboBox
    Friend WithEvents txVesselName As System.Windows.Forms.ComboBox
    Friend WithEvents txIssue As System.Windows.Forms.ComboBox
    Friend WithEvents cbProduct As System.Windows.Forms.ComboBox
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents txPermit As System.Windows.Forms.TextBox
    Friend WithEvents txPermitDate As System.Windows.Forms.TextBox
    Friend WithEvents txPermitEXDate As System.Windows.Forms.TextBox
    Friend WithEvents btImport As System.Windows.Forms.Button
    Friend WithEvents txInvoicedate As System.Windows.Forms.TextBox
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txSearch As System.Windows.Forms.TextBox
    Friend WithEvents btSearch As System.Windows.Forms.Button
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents btValid As System.Windows.Forms.Button
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents txTariffS As System.Windows.Forms.TextBox
    Friend WithEvents btUpPD As System.Windows.Forms.Button
    Friend WithEvents btLog As System.Windows.Forms.Button

    ''' <summary>
    ''' Built from modGParam.StrConn during field initialization, so that value must be set before
    ''' any frmDeclEX is created.
    ''' </summary>
    Dim Conn As New Cls_connection(modGParam.StrConn)
    Dim sSQLrec As New DataSet
    Dim sSQLda As New SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Unlike ds and dt, this is not created with New and stays Nothing until assigned.
    ''' </summary>
    Dim changes As DataSet
    Dim ds As New DataSet
    Dim dt As New DataTable
    Dim dr As DataRow         'ใช้ในการวนลูป
    Dim flag As Integer = 0 '0=false, 1=true
    Dim flagvalid As Boolean = True
    Dim strsql As String = ""
    ''' <summary>
    ''' This array stays Nothing until assigned, so reading it first fails.
    ''' </summary>
    Dim AnyData() As String
    Dim wItem As ListViewItem
    Dim Pre_Running As Integer
    Dim Pre_carrier As String

    ''' <summary>
    ''' InitializeComponent creates and wires the controls; until it runs, every control field is
    ''' Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
