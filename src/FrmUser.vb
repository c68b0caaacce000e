''' <summary>
''' A Windows form that lists the rows of tblUser in a list view and lets the user add, edit and
''' delete them. Setdata reloads the list on load and after every save or delete. Clicking a row
''' copies its fields into the edit boxes, and save inserts when the id box is blank or updates that
''' id otherwise. Role codes A, U and N are shown as labels in the list and mapped back to codes on
''' save, and passwords are written only as salted hashes. Each handler opens and closes the shared
''' SqlConn itself.
''' </summary>
Public Class FrmUser
    Dim Conn As New Cls_connection(StrConn)
    Private sSQLrec As New DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    Dim AnyData() As String
    ''' <summary>
    ''' Used only by Setdata; btn_save_Click and btn_del_Click declare their own local StrSql, which
    ''' hides this field.
    ''' </summary>
    Dim StrSql As String = "Select * from tblUser"
    Dim wItem As ListViewItem

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub
    Private Sub Setdata()
        Dim strId As String
        Dim UserName As String
        Dim Name As String
        Dim Role As String
        Dim Pass As String
        Try
            SqlConn = Conn.OpenConnection("")
            strId = "" : UserName = "" : Pass = "" : Name = "" : Role = ""
            ' The result table is named "tblControl" even though the query reads tblUser, and the
            ' next line must look it up by that same name.
            sSQLrec = Conn.SelectDataset(StrSql, "tblControl", SqlConn)
            dt = sSQLrec.Tables("tblControl")
            lst_user.Items.Clear()
            For Each dr In dt.Rows
                strId = dr.Item("id").ToString
                ' If the row has no "UserName" column, the lookup throws and the value is read
                ' from "_UserName" instead.
                Try
                    UserName = dr.Item("UserName").ToString
                Catch ex As Exception
                    UserName = dr.Item("_UserName").ToString
                End Try
                ' Only a hash of the password is stored, and it is not read back into the list.
                Pass = "****"
                Name = dr.Item("name").ToString
                Role = dr.Item("role").ToString
                ' Any other code passes through unchanged and is shown as stored.
                If Role = "A" Then
                    Role = "admin"
                ElseIf Role = "U" Then
                    Role = "user Authority"
                ElseIf Role = "N" Then
                    Role = "user Non Authority"
                End If
                ' Subitem order is id, user name, masked password, name, role. lst_user_Click
                ' reads indexes 0, 1, 3 and 4, so this order must be kept.
                AnyData = New String() {strId, UserName, Pass, Name, Role}
                wItem = New ListViewItem(AnyData)
                lst_user.Items.Add(wItem)
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub
    Private Sub FrmUser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Setdata()
    End Sub
    ''' <summary>
    ''' Blanking txt_id puts the form in insert mode, because btn_save_Click inserts whenever the id
    ''' box is empty.
    ''' </summary>
    Public Sub ClearData()
        txt_id.Text = ""
        txt_user.Text = ""
        txt_password.Text = ""
        txt_name.Text = ""
        cb_role.Text = ""
    End Sub
    Private Sub btn_add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_add.Click
        ClearData()
    End Sub

    ''' <summary>
    ''' A salted PBKDF2 (HMAC-SHA256) hash of the password, stored as Base64 "salt:hash" in the
    ''' 50 characters of tblUser.Password.
    ''' </summary>
    Private Function HashPassword(ByVal password As String) As String
        ' A fresh random salt on each call means the same password gives a different stored value
        ' every time.
        Dim salt(15) As Byte
        Using rng As New Security.Cryptography.RNGCryptoServiceProvider()
            rng.GetBytes(salt)
        End Using
        Using kdf As New Security.Cryptography.Rfc2898DeriveBytes(password, salt, 100000, Security.Cryptography.HashAlgorithmName.SHA256)
            ' 16 salt bytes and 16 hash bytes each encode to 24 Base64 characters, so the result
            ' is 24 + 1 + 24 = 49 characters.
            Return Convert.ToBase64String(salt) & ":" & Convert.ToBase64String(kdf.GetBytes(16))
        End Using
    End Function

    Private Sub btn_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save.Click
        Dim StrSql As String = ""
        Dim STR_Role As String = ""
        Dim Result As Boolean = False
        Try
            ' If the combo text matches none of the labels, STR_Role stays empty and an empty role
            ' is written.
            If Trim(cb_role.Text) = "admin" Then
                STR_Role = "A"
            ElseIf Trim(cb_role.Text) = "user Authority" Then
                STR_Role = "U"
            ElseIf Trim(cb_role.Text) = "user Non Authority" Then
                STR_Role = "N"
            End If

            SqlConn = Conn.OpenConnection("")
            If Trim(txt_id.Text) = "" Then
                StrSql = "Insert Into tblUser(UserName,Password,Name,role) "
                ' Doubling single quotes keeps text such as ab'c valid inside the SQL literal,
                ' where it becomes ab''c.
                StrSql = StrSql & "Values('" & Replace(txt_user.Text, "'", "''") & "','" & HashPassword(txt_password.Text) & "',"
                StrSql = StrSql & "'" & Replace(txt_name.Text, "'", "''") & "','" & STR_Role & "')"
                Result = Conn.Update_Insert_Delete_Data(StrSql, SqlConn)
            Else
                ' A blank password box keeps the stored password.
                StrSql = "Update tblUser set UserName = '" & Replace(txt_user.Text, "'", "''") & "'"
                If txt_password.Text <> "" Then StrSql = StrSql & ",Password = '" & HashPassword(txt_password.Text) & "'"
                StrSql = StrSql & ",Name = '" & Replace(txt_name.Text, "'", "''") & "',role = '" & STR_Role & "' "
                ' CLng throws on a non-numeric id, and the exception goes to the Catch below.
                StrSql = StrSql & "Where id = " & CLng(txt_id.Text) & ""
                Result = Conn.Update_Insert_Delete_Data(StrSql, SqlConn)
            End If
            If Result = True Then
                MsgBox("Update Success")
            Else
                MsgBox("Update Unsuccess")
            End If
            Conn.CloseConnection(SqlConn)
            ' Setdata opens its own connection, so it runs only after this one is closed.
            Setdata()
            ClearData()
        Catch ex As Exception
            MsgBox(ex.ToString)
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub

    Private Sub lst_user_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_user.Click
        txt_id.Text = lst_user.SelectedItems.Item(0).SubItems(0).Text
        txt_user.Text = lst_user.SelectedItems.Item(0).SubItems(1).Text
        ' The box is cleared so that saving without typing a new password leaves the stored hash
        ' as it is.
        txt_password.Text = ""
        txt_name.Text = lst_user.SelectedItems.Item(0).SubItems(3).Text
        cb_role.Text = lst_user.SelectedItems.Item(0).SubItems(4).Text
    End Sub

    Private Sub btn_del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_del.Click
        Dim StrSql As String = ""
        Dim Result As Boolean = False
        Try
            SqlConn = Conn.OpenConnection("")
            ' With no id selected nothing is deleted, Result stays False, and "Update Unsuccess"
            ' is shown.
            If Trim(txt_id.Text) = "" Then

            Else
                StrSql = " Delete from tblUser Where id = " & CLng(txt_id.Text) & ""
                Result = Conn.Update_Insert_Delete_Data(StrSql, SqlConn)
            End If
            If Result = True Then
                MsgBox("Update Success")
            Else
                MsgBox("Update Unsuccess")
            End If
            Conn.CloseConnection(SqlConn)
            Setdata()
            ClearData()
        Catch ex As Exception
            MsgBox(ex.ToString)
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub
End Class
