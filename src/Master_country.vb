' Maintains the country master list in a grid bound to the tblCountry table. Load fills the grid
' through an adapter and dataset kept in fields, and grid edits and deletes go back through that
' same adapter on Save. Import swaps in a table parsed from a fixed-width text file, downloading a
' default file when no file is chosen, and sets a flag that makes Save replace the whole table
' instead. After a save the grid is reloaded from the database and the import flag reset. A search
' panel moves to the next matching row on each click, keeping its position in a field between
' clicks.
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net
Public Class Master_country
    Dim Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' Holds either the loaded "tblCountry" table or, after Import, only the imported "Customer"
    ''' table; Save takes its pending changes from here.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    ''' <summary>
    ''' Filled by Set_DataGrid and reused by Save, which builds its insert, update and delete
    ''' commands from this adapter's select.
    ''' </summary>
    Dim sSQLda As New SqlDataAdapter
    Dim changes As DataSet
    Dim dt As New DataTable
    Dim dr As DataRow
    ''' <summary>
    ''' Set by a finished Import and reset after Save; it picks which of Save's two write paths
    ''' runs.
    ''' </summary>
    Dim flagImport As Boolean = False
    ''' <summary>
    ''' Row index where the next search click starts, kept across clicks so repeated searches
    ''' advance through the matches.
    ''' </summary>
    Dim intcount As Integer = 0
    ''' <summary>
    ''' Reloads tblCountry from the database into sSQLrec and binds it to the grid. Any error is
    ''' swallowed after closing the connection, leaving the grid as it was.
    ''' </summary>
    Private Sub Set_DataGrid()
        Try
            SqlConn = Conn.OpenConnection("")
            strsql = " Select * from tblCountry "
            sSQLda = Conn.SelectDataAdapter(strsql, "tblCountry", SqlConn)
            sSQLda.Fill(sSQLrec, "tblCountry")
            With DG_Country
                ' Clearing the source first makes the grid rebind and rebuild its columns even
                ' when the same table object is set again.
                .DataSource = Nothing
                .DataSource = sSQLrec.Tables("tblCountry")
                HookNewRow(DG_Country)
            End With
            Conn.CloseConnection(SqlConn)
            '---Settings width of column---'
            DG_Country.Columns(0).Width = 150
            DG_Country.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            DG_Country.Columns(0).HeaderText = "Country Code"
            DG_Country.Columns(1).Width = 250
            DG_Country.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            DG_Country.Columns(1).HeaderText = "Country Name"
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub
    Private Sub btn_browe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_browe.Click
        OPFile.InitialDirectory = System.Environment.CurrentDirectory '--'User directory
        OPFile.Title = "Open Text File"
        OPFile.Filter = "Text files (*.txt)|*.txt"
        OPFile.FilterIndex = 1
        OPFile.RestoreDirectory = True
        If OPFile.ShowDialog = Windows.Forms.DialogResult.OK Then
            txt_filename.Text = OPFile.FileName
        End If
    End Sub

    Private Sub Master_country_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Set_DataGrid()
    End Sub

    ''' <summary>
    ''' Builds a new two-column table from a text file and binds it in place of the database rows.
    ''' The imported rows are all in the Added state, so Save's GetChanges returns every one of
    ''' them.
    ''' </summary>
    Private Sub btn_Import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Import.Click
        Dim CRdr, CRCode, CRName As String
        Dim CRFile As String = txt_filename.Text
        Dim col1, col2, col3, col4, col5 As DataColumn
        Dim i As Short
        Dim j As Integer = 0


       
        ' A chosen file that is not there ends the import before anything is cleared, so the
        ' grid's edits still reach Save.
        If Trim(txt_filename.Text) <> "" And Not System.IO.File.Exists(txt_filename.Text) Then Exit Sub
        ' Dropping the old tables leaves "Customer" as the only table in sSQLrec once it is added
        ' below.
        sSQLrec.Tables.Clear()
        sSQLrec.Clear()
        '-- สร้าง table ขึ้นมาใหม่ เพื่อทำการ Update Data
        dt.Clear()
        dt = New DataTable("Customer")
        col1 = New DataColumn("CountryCode")
        col1.DataType = Type.GetType("System.String")
        dt.Columns.Add(col1)

        col2 = New DataColumn("CountryName")
        col2.DataType = Type.GetType("System.String")
        dt.Columns.Add(col2)

        ' Walks backwards so that removing a row does not shift the rows still to be visited.
        ' Starting at Count - 2 skips the last grid row.
        For rowIndex As Integer = DG_Country.Rows.Count - 2 To 1 Step -1
            DG_Country.Rows.Remove(DG_Country.Rows(rowIndex))
        Next
        ' With no file chosen, a default file is downloaded into the application's download
        ' folder, and its path is written back to the text box so the parsing below reads it.
        If Trim(txt_filename.Text) = "" Then
            Dim str_File As String = sURL & "RFICC.TXT"
            Dim str_FileText As String
            str_FileText = My.Application.Info.DirectoryPath & "\download\" & "Country.txt"
            Download_File(str_File, str_FileText)

            txt_filename.Text = str_FileText
        End If


        ' If the download failed, no file exists, the flag stays False and nothing is bound.
        If File.Exists(txt_filename.Text) Then
            i = FreeFile() ' Get unused file number.
            ' Open file.

            FileOpen(i, txt_filename.Text, OpenMode.Input, OpenAccess.Read)
            ' Loop through records and Add to DataTable
            Do While Not EOF(i) ' Check for end of file.
                dr = dt.NewRow
                CRdr = LineInput(i) ' Read in a line.
                ' Fixed-width layout: characters 1–2 are the code and characters 3–37 the name,
                ' both trimmed. For example "XYSome Name" gives code "XY" and name "Some Name".
                CRCode = Trim(Mid(CRdr, 1, 2))
                CRName = Trim(Mid(CRdr, 3, 35))

                dr("CountryCode") = CRCode
                dr("CountryName") = CRName
                dt.Rows.Add(dr)

            Loop ' End loop.
            ' Close file.
            FileClose(i)
            sSQLrec.Tables.Add(dt)
            DG_Country.DataSource = sSQLrec.Tables("Customer")
            flagImport = True
        End If

    End Sub


    ''' <summary>
    ''' Opens the main screen as an MDI child of MainMenu before closing this form.
    ''' </summary>
    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Dim objmain As New mainscreen

        Try
            objmain.MdiParent = My.Forms.MainMenu
            objmain.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        Me.Close()
    End Sub

    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        ' Deleting through the DataRowView marks the DataRow as Deleted, so Save's GetChanges
        ' includes it and the adapter issues a DELETE. A current bound row must be selected.
        CType(DG_Country.CurrentRow.DataBoundItem, DataRowView).Delete() ' Mono's Rows.Remove drops only the grid row, not the bound one
    End Sub

 
    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        Dim Strsql As String = "delete from tblCountry"
        Dim myState As String
        Dim da As New SqlDataAdapter

        '---สร้าง Data Adapter ใหม่เพื่อให้ Update Data ได้ รวมถึง Insert,Delete Data ได้---
        Dim mycbSQL As New SqlCommandBuilder(sSQLda)
        changes = sSQLrec.GetChanges

        ' When there are no pending changes, nothing is written, but the grid is still reloaded
        ' below.
        If changes Is Nothing = False Then
            If flagImport = True Then
                Try
                    SqlConn = Conn.OpenConnection("")
                    ' The delete-all runs first so that the imported rows replace the whole table
                    ' rather than adding to it.
                    ' The delete and the inserts run in one transaction, so a failed insert leaves the old rows.
                    Conn.Replace_Data(Strsql, sSQLda, changes.Tables("Customer"), SqlConn)
                    Conn.CloseConnection(SqlConn)
                    MessageBox.Show("Update Success", "RestrictedGoodsPermit")

                Catch ex As Exception
                    Conn.CloseConnection(SqlConn)
                    MessageBox.Show(ex.Message, "RestrictedGoodsPermit")
                    Exit Sub
                End Try
            Else
                Try
                    ' Sends each Added, Modified and Deleted row of the loaded table to the
                    ' database through the builder's commands.
                    sSQLda.Update(sSQLrec.Tables("tblCountry"))
                    MessageBox.Show("Update Success", "RestrictedGoodsPermit")
                Catch exp As SqlException
                    Dim MyError As String = ""
                    ' Chooses a message by keywords in the server's error text: duplicate key,
                    ' null insert or truncation, with a generic message for anything else.
                    If InStr(UCase(exp.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                        MyError = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(exp.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                        MyError = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(exp.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                        MyError = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                    Else
                        MyError = "Other Error is Not Save"
                    End If
                    MessageBox.Show(MyError, "RestrictedGoodsPermit")
                    Conn.CloseConnection(SqlConn)
                    Exit Sub
                Catch dbcEx As DBConcurrencyException
                    ' Another user changed or deleted the row meanwhile.
                    MessageBox.Show(dbcEx.Message, "RestrictedGoodsPermit")
                    Exit Sub
                End Try
            End If
            

        End If
        ' Rows are cleared first so that the Fill in Set_DataGrid does not add to rows already in
        ' the dataset. Clearing flagImport makes the next save use the adapter path again. An
        ' early Exit Sub above skips this, leaving the unsaved rows in place.
        sSQLrec.Clear()
        Set_DataGrid()
        txt_filename.Text = ""

        flagImport = False
    End Sub
    ''' <summary>
    ''' Streams the response body to filename, overwriting any earlier file. Errors are shown and
    ''' then swallowed, so callers check that the file exists.
    ''' </summary>
    Private Sub Download_File(ByVal str_url As String, ByVal filename As String)

        Dim str_StoreFile As String

        '//Create object URI
        Dim _uriaddress As Uri = New Uri(str_url)
        Dim _request As HttpWebRequest
        Dim _response As HttpWebResponse = Nothing
        Dim _responseStream As Stream = Nothing
        str_StoreFile = My.Application.Info.DirectoryPath & "\download\"
        Try

            ' Creates the download folder that the caller's target path points into, since
            ' FileStream does not create folders.
            If Not System.IO.Directory.Exists(str_StoreFile) Then
                MkDir(str_StoreFile)
            End If


            ' Called the ''Create'' Method to create the instance of HttpWebRequest
            _request = DirectCast(System.Net.WebRequest.Create(_uriaddress), HttpWebRequest)

            ' Send a request to the internet resource
            _response = DirectCast(_request.GetResponse(), HttpWebResponse)

            '//Initialize Response Stream from the response
            _responseStream = _response.GetResponseStream()

            ' A VB array bound of 4096 gives 4097 elements; each read fills at most the first
            ' 4096.
            Dim buffer(4096) As Byte
            Dim bytesRead As Integer
            Dim fs As New FileStream(filename, FileMode.Create)
            Do
                ' The loop ends when Read returns 0, which marks the end of the response stream.
                bytesRead = _responseStream.Read(buffer, 0, 4096)

                If (bytesRead > 0) Then
                    fs.Write(buffer, 0, bytesRead)
                End If

            Loop While bytesRead > 0

            fs.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Warning!!")
        Finally

            If _responseStream IsNot Nothing Then _responseStream.Close()
            If _response IsNot Nothing Then _response.Close()

        End Try

    End Sub

    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click
        gbSearch.Visible = True
       
    End Sub

    ''' <summary>
    ''' Searches forward from intcount for a cell containing the text, ignoring case. On a match it
    ''' selects that cell, moves intcount one past it and jumps out. Once intcount runs past the
    ''' last row, the indexing throws and the Catch resets it to 0, so the search wraps to the top.
    ''' For example, with 5 rows and intcount 0, a match in row 3 selects row 3 and leaves intcount
    ''' at 4, and the next click begins at row 4.
    ''' </summary>
    Private Sub btSearchGB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearchGB.Click
        If cbSearch.Text = "Country Code" Then
            For Each row As DataGridViewRow In DG_Country.Rows
                Try
                    If Not IsDBNull(DG_Country.Rows(intcount).Cells(0).Value) Then
                        If InStr(UCase(DG_Country.Rows(intcount).Cells(0).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            DG_Country.CurrentCell = DG_Country.Item(0, intcount)
                            intcount = intcount + 1
                            GoTo PLC
                        End If
                    End If
                    intcount = intcount + 1
                Catch ex As Exception
                    intcount = 0
                End Try
            Next
PLC:
        ElseIf cbSearch.Text = "Country Name" Then
            ' Same stepping as the code search, applied to the name column.
            For Each row As DataGridViewRow In DG_Country.Rows
                Try
                    If Not IsDBNull(DG_Country.Rows(intcount).Cells(1).Value) Then
                        If InStr(UCase(DG_Country.Rows(intcount).Cells(1).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            DG_Country.CurrentCell = DG_Country.Item(1, intcount)
                            intcount = intcount + 1
                            GoTo PLC2
                        End If
                    End If
                    intcount = intcount + 1
                Catch ex As Exception
                    intcount = 0
                End Try
            Next
PLC2:
        End If
    End Sub

    ''' <summary>
    ''' Clears the search text and hides the panel; intcount is kept, so a later search continues
    ''' from the last position.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        txSearch.Text = ""
        gbSearch.Visible = False
    End Sub
End Class
