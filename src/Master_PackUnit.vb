' Maintains the pack-unit table through an editable grid: on load every row of tblPackUnit is read
' into the shared DataSet sSQLrec and bound to DG_Unit. Import swaps the bound table for one
' parsed from a fixed-width text file, downloading the file first when no path is given, and sets
' flagImport. Save then either replaces the whole table with the imported rows or pushes the
' grid's ordinary edits through sSQLda, and reloads the grid unless a write failed. A search panel
' steps through matching rows, keeping its position in intcount between clicks.
Imports System.IO
Imports System.Net
Public Class Master_PackUnit

    Dim Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' Holds either the loaded table named tblUnit or, after an import, only the parsed table named
    ''' Customer; Save reads whichever of the two is present.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    ''' <summary>
    ''' Kept from Set_DataGrid so Save can build commands from its select statement and push the
    ''' grid's edits.
    ''' </summary>
    Dim sSQLda As New SqlClient.SqlDataAdapter
    Dim changes As DataSet
    ''' <summary>
    ''' Set by a finished import and cleared after a save that did not fail; it chooses which branch
    ''' Save takes.
    ''' </summary>
    Dim flagImport As Boolean = 0
    ''' <summary>
    ''' Row index where the next search starts; it survives between clicks and is shared by both
    ''' search columns.
    ''' </summary>
    Dim intcount As Integer = 0
    ''' <summary>
    ''' Fills table tblUnit of sSQLrec with every row of tblPackUnit and binds it to the grid; any
    ''' error is swallowed after the connection is closed.
    ''' </summary>
    Private Sub Set_DataGrid()

        Try
            SqlConn = Conn.OpenConnection("")
            strsql = " Select * from tblPackUnit "
            sSQLda = Conn.SelectDataAdapter(strsql, "tblUnit", SqlConn)
            sSQLda.Fill(sSQLrec, "tblUnit")
            With DG_Unit
                ' Unbinding first forces a rebind even when the same table object is assigned
                ' again.
                .DataSource = Nothing
                .DataSource = sSQLrec.Tables("tblUnit")
                HookNewRow(DG_Unit)
            End With
            Conn.CloseConnection(SqlConn)
            ' Column settings come after binding because the columns only exist once the table is
            ' bound; indexes 0 and 1 take the table's first two columns as code and name.
            With DG_Unit
                .Columns(0).Width = 80
                .Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(0).HeaderText = "Unit Code"
                .Columns(1).Width = 200
                .Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(1).HeaderText = "Unit Name"
            End With
        Catch ex As Exception

            Conn.CloseConnection(SqlConn)
        End Try
    End Sub

    Private Sub btn_browe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_browe.Click

        OPFile.InitialDirectory = System.Environment.CurrentDirectory
        OPFile.Title = "Open Text File"
        OPFile.Filter = "Text files (*.txt)|*.txt"
        OPFile.FilterIndex = 1
        OPFile.RestoreDirectory = True
        ' Only an OK result fills the path; cancelling keeps whatever was typed, and an empty path
        ' later makes Import download the list.
        If OPFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txt_filename.Text = OPFile.FileName
        End If

    End Sub


    Private Sub Master_country_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Set_DataGrid()
    End Sub

    Private Sub btn_Import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Import.Click
        Dim inpFilePath As String = txt_filename.Text
        Dim inFileNumber As Int16
        Dim dtRow As DataRow
        Dim inTextLine As String
        Dim icount As Integer = 0
        Dim Clmn1 As String
        Dim Clmn2 As String
        Dim dt As New DataTable
        ' A chosen file that is not there ends the import before anything is cleared, so the
        ' grid's edits still reach Save.
        If Trim(txt_filename.Text) <> "" And Not System.IO.File.Exists(txt_filename.Text) Then Exit Sub
        ' Dropping the tables, not just their rows, removes tblUnit so that only the imported
        ' Customer table is left for Save to read.
        sSQLrec.Tables.Clear()
        sSQLrec.Clear()
        dt.Clear()
        dt = New DataTable("Customer")
        Dim column As DataColumn = New DataColumn("UnitCode")
        column.DataType = Type.GetType("System.String")
        dt.Columns.Add(column)
        Dim vColumn As New DataColumn("UnitName")
        vColumn.DataType = Type.GetType("System.String")
        dt.Columns.Add(vColumn)
        ''--------- Clear Datagrid Show ----'
        Dim k As Integer
        ' Walks backwards so each removal does not shift the rows still to be visited; the range
        ' leaves out row 0 and the grid's last row.
        For k = DG_Unit.Rows.Count - 2 To 1 Step -1
            DG_Unit.Rows.Remove(DG_Unit.Rows(k))
        Next

        ' With no file named, the list is fetched into the download folder and that path is then
        ' used as if it had been chosen.
        If Trim(txt_filename.Text) = "" Then
            Dim strUrl As String
            Dim strsavepath As String
            strUrl = sURL & "REFPKG.txt"
            strsavepath = My.Application.Info.DirectoryPath & "\download\" & "packUnit.txt"
            Download_File(strUrl, strsavepath)
            txt_filename.Text = strsavepath
        End If

        If File.Exists(txt_filename.Text) Then
            inFileNumber = FreeFile()
            FileOpen(inFileNumber, txt_filename.Text, OpenMode.Input, OpenAccess.Read)

            Do While Not EOF(inFileNumber)
                dtRow = dt.NewRow
                inTextLine = LineInput(inFileNumber)
                ' Fixed-width layout: characters 1 to 2 are the code and 3 to 37 the name, each
                ' trimmed; a line "AB Sample name" gives code "AB" and name "Sample name", and a
                ' shorter line just yields shorter or empty values.
                Clmn1 = Trim(Mid(inTextLine, 1, 2))
                Clmn2 = Trim(Mid(inTextLine, 3, 35))
                dtRow("UnitCode") = Clmn1
                dtRow("UnitName") = Clmn2
                ' Each new row is in the Added state, which is what lets GetChanges in Save return
                ' the whole file.
                dt.Rows.Add(dtRow)
            Loop

            Dim fNums(0) As Integer
            fNums(0) = inFileNumber

            FileClose(fNums)
            sSQLrec.Tables.Add(dt)
            DG_Unit.DataSource = sSQLrec.Tables("Customer")
            ' Set only after a file was actually read, so Save takes the replace path only when an
            ' imported table exists.
            flagImport = True

        End If
    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click

        ' Opens the main screen as a child of MainMenu before closing this form; a failure to show
        ' it is reported, but this form still closes.
        Dim frm As New mainscreen
        Try
            frm.MdiParent = MainMenu
            frm.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Me.Close()
    End Sub

    ''' <summary>
    ''' Deleting through the row view marks the data row Deleted so the next Save sends a DELETE; a
    ''' row added since the last load is dropped outright instead.
    ''' </summary>
    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click

        CType(DG_Unit.CurrentRow.DataBoundItem, DataRowView).Delete() ' Mono's Rows.Remove drops only the grid row, not the bound one
    End Sub

    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        Dim sSQL As String = "delete from tblPackUnit"
        ' The builder generates insert, update and delete commands from the adapter's select and
        ' must exist before Update runs.
        Dim sbuild As New SqlClient.SqlCommandBuilder(sSQLda)
        changes = sSQLrec.GetChanges()
        ' With no pending changes nothing is written and the form goes straight to the reload
        ' below.
        If changes Is Nothing = False Then

            If flagImport Then
                Try
                    SqlConn = Conn.OpenConnection("")
                    ' On import the whole table is emptied first, so after the insert the file is
                    ' the complete unit list rather than an addition to the old rows.
                    ' The delete and the inserts run in one transaction, so a failed insert leaves the old rows.
                    Conn.Replace_Data(sSQL, sSQLda, changes.Tables("Customer"), SqlConn)
                    Conn.CloseConnection(SqlConn)
                    MessageBox.Show("Update Success", "RestrictedGoodsPermit")
                Catch ex As Exception
                    Conn.CloseConnection(SqlConn)
                    MessageBox.Show(ex.Message, "RestrictedGoodsPermit")
                    Exit Sub
                End Try
            Else
                Try
                    sSQLda.Update(sSQLrec.Tables("tblUnit"))
                    MessageBox.Show("Update Success", "RestrictedGoodsPermit")
                Catch ex As SqlClient.SqlException
                    ' Known server errors are matched by their text and shown as a short Thai
                    ' message; any other error gets a generic one.
                    Dim Msg As String = ""
                    If InStr(UCase(ex.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                        Msg = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                        Msg = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(ex.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                        Msg = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                    Else : Msg = "Other Error is Not Save"
                    End If
                    MessageBox.Show(Msg, "RestrictedGoodsPermit")
                    Conn.CloseConnection(SqlConn)
                    ' Leaving early keeps the unsaved edits in the grid so they can be corrected
                    ' and saved again.
                    Exit Sub
                Catch dbcEx As DBConcurrencyException
                    ' Another user changed or deleted the row meanwhile.
                    MessageBox.Show(dbcEx.Message, "RestrictedGoodsPermit")
                    Exit Sub
                End Try
            End If

        End If
        ' Emptying the rows first keeps the reload from stacking onto the old ones; resetting
        ' flagImport returns the next Save to normal updates.
        sSQLrec.Clear()
        Set_DataGrid()
        txt_filename.Text = ""
        flagImport = False
    End Sub

    ''' <summary>
    ''' Copies the body of an HTTP GET on str_url into filename in 4096-byte blocks, creating the
    ''' download folder first when it is not there.
    ''' </summary>
    Private Sub Download_File(ByVal str_url As String, ByVal filename As String)
        Dim strPath As String
        Dim sSaveto As Uri = New Uri(str_url)
        Dim wRemote As HttpWebRequest
        Dim myHttpWebResponse As HttpWebResponse = Nothing
        Dim myStreamRead As Stream = Nothing
        strPath = My.Application.Info.DirectoryPath & "\download\"
        Try
            ''Creating the HttpWebResponse for the corresponding HttpWebRequest.

            If Not Directory.Exists(strPath) Then
                MkDir(strPath)
            End If
            wRemote = CType(WebRequest.Create(sSaveto), HttpWebRequest)
            myHttpWebResponse = CType(wRemote.GetResponse(), HttpWebResponse)
            'Creating the Stream object which is getting data from the myHttpWebResponse.
            myStreamRead = myHttpWebResponse.GetResponseStream()

            Dim data(4096) As Byte
            Dim receivedBytes As Integer
            Dim oFstream As FileStream
            ' FileMode.Create overwrites an earlier download of the same name.
            oFstream = New FileStream(filename, FileMode.Create)
            Do
                receivedBytes = myStreamRead.Read(data, 0, 4096)
                If receivedBytes > 0 Then
                    oFstream.Write(data, 0, receivedBytes)
                End If
            Loop While (receivedBytes > 0)
            oFstream.Close()

        Catch ex As Exception
            ' A failure only shows a message; Import then goes on with whatever file exists at the
            ' save path.
            MessageBox.Show(ex.Message, "Warning!!")
        Finally
            ''Releasing the resources of stream object.
            If myStreamRead IsNot Nothing Then
                myStreamRead.Close()
            End If
            ''Releasing the resources of response object.
            If myHttpWebResponse IsNot Nothing Then
                myHttpWebResponse.Close()
            End If

        End Try
    End Sub

    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click
        gbSearch.Visible = True
    End Sub

    ''' <summary>
    ''' Case-insensitive substring search in the chosen column that starts at row intcount and
    ''' selects the first hit, leaving intcount just past it: with five rows and a hit at row 2,
    ''' intcount becomes 3 and the next click starts at row 3.
    ''' </summary>
    Private Sub btSearchGB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearchGB.Click
        If cbSearch.Text = "Unit Code" Then
            Dim r As DataGridViewRow
            ' The For Each only limits the rows checked to the row count; the row actually tested
            ' is Rows(intcount).
            For Each r In Me.DG_Unit.Rows
                Try
                    If Not IsDBNull(Me.DG_Unit.Rows(intcount).Cells(0).Value) Then
                        If InStr(UCase(Me.DG_Unit.Rows(intcount).Cells(0).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            Me.DG_Unit.CurrentCell = DG_Unit.Item(0, intcount)
                            intcount = intcount + 1
                            Exit For
                        End If
                    End If
                    intcount = intcount + 1
                Catch ex As Exception
                    ' Indexing past the last row throws, and resetting here wraps the search back
                    ' to the top for the rest of this pass.
                    intcount = 0
                End Try
            Next
        ElseIf cbSearch.Text = "Unit Name" Then
            Dim r As DataGridViewRow
            For Each r In Me.DG_Unit.Rows
                Try
                    If Not IsDBNull(Me.DG_Unit.Rows(intcount).Cells(1).Value) Then
                        If InStr(UCase(Me.DG_Unit.Rows(intcount).Cells(1).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            Me.DG_Unit.CurrentCell = DG_Unit.Item(1, intcount)
                            intcount = intcount + 1
                            Exit For
                        End If
                    End If
                    intcount = intcount + 1
                Catch ex As Exception
                    intcount = 0
                End Try
            Next

        End If
    End Sub

    ''' <summary>
    ''' Hides the search panel without resetting intcount, so a later search resumes where the last
    ''' one stopped.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        txSearch.Text = ""
        gbSearch.Visible = False
    End Sub

End Class
