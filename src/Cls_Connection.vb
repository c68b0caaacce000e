' Thin helper over SqlClient that opens connections from a stored or passed connection string and
' runs SQL text given by callers. Selects go through throwaway DataSets or unfilled adapters.
' Replace_Data pairs a delete with an adapter update in one transaction. Callers own the
' connections opened here and close them with CloseConnection.
Imports System.Data.SqlClient

Public Class Cls_connection

    '=============
    ' Properties
    '=============
    Dim mconnStr As String
    Public Property connStr() As String
        Get
            connStr = mconnStr
        End Get
        Set(ByVal Value As String)
            mconnStr = Value
        End Set
    End Property
    '=============
    ' Constructor
    '=============
    Public Sub New()

    End Sub
    Public Sub New(ByVal connStr As String)
        mconnStr = connStr
    End Sub

    '=============
    ' Open Connect
    '=============

    Public Function OpenConnection(Optional ByVal conStr As String = "") As SqlConnection
        Dim Conn As SqlClient.SqlConnection
        ' An empty argument falls back to the stored connStr. The connection is returned already
        ' open.
        If conStr = "" Then
            conStr = mconnStr
        End If
        Conn = New SqlConnection(conStr)
        Conn.Open()
        OpenConnection = Conn
    End Function

    Public Sub CloseConnection(ByVal conn As SqlConnection)
        conn.Close()

    End Sub

    Public Function Update_Insert_Delete_Data(ByVal StrSql As String, ByVal Conn As SqlClient.SqlConnection, Optional ByVal Trans As SqlTransaction = Nothing) As Boolean

        Dim Cmd As SqlClient.SqlCommand
        Dim ErrLast As Integer
        Cmd = New SqlCommand()
        Cmd.Connection = Conn
        Cmd.Transaction = Trans
        Cmd.CommandText = StrSql
        ErrLast = Cmd.ExecuteNonQuery()
        ' True only when at least one row was affected. Zero rows, or the -1 that ExecuteNonQuery
        ' returns for statements other than insert, update or delete, give False.
        If ErrLast > 0 Then
            Update_Insert_Delete_Data = True
        Else
            Update_Insert_Delete_Data = False
        End If

    End Function

    ''' <summary>
    ''' Runs StrSql (the delete that empties the table) and the adapter's update of Tbl in one
    ''' transaction on Conn, so a failure rolls both back and is thrown on. The adapter's command
    ''' builder takes the connection and transaction of its select command.
    ''' </summary>
    Public Sub Replace_Data(ByVal StrSql As String, ByVal Da As SqlDataAdapter, ByVal Tbl As DataTable, ByVal Conn As SqlConnection)
        Dim Trans As SqlTransaction = Conn.BeginTransaction()
        Try
            Da.SelectCommand.Connection = Conn
            Da.SelectCommand.Transaction = Trans
            ' The delete's result is not checked, so an already empty table still goes on to the
            ' update.
            Update_Insert_Delete_Data(StrSql, Conn, Trans)
            Da.Update(Tbl)
            Trans.Commit()
        Catch
            Trans.Rollback()
            ' Throw with no argument rethrows the original exception after the rollback, keeping
            ' its stack trace.
            Throw
        End Try
    End Sub

    Public Function SelectData(ByVal StrSql As String, ByVal tblName As String, ByVal Conn As System.Data.SqlClient.SqlConnection) As Integer
        Dim ds As New DataSet
        Dim da As SqlClient.SqlDataAdapter
        da = New SqlClient.SqlDataAdapter(StrSql, Conn)
        ' Fill opens and closes Conn itself if it is closed. The table is loaded only so its rows
        ' can be counted.
        da.Fill(ds, tblName)
        SelectData = ds.Tables(tblName).Rows.Count
    End Function

    Public Function SelectDataset(ByVal StrSql As String, ByVal tblName As String, ByVal Conn As SqlConnection) As DataSet
        Dim ds As New DataSet
        Dim da As SqlDataAdapter
        da = New SqlDataAdapter(StrSql, Conn)
        da.Fill(ds, tblName)
        SelectDataset = ds
    End Function

    Public Function SelectDataAdapter(ByVal StrSql As String, ByVal tblName As String, ByVal Conn As SqlConnection) As SqlDataAdapter
        Dim ds As New DataSet
        Dim da As SqlDataAdapter
        da = New SqlDataAdapter(StrSql, Conn)
        ' The adapter is returned unfilled, with its select command bound to Conn, ready for the
        ' caller to Fill or to pass to Replace_Data.
        SelectDataAdapter = da
    End Function

End Class
