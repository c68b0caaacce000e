''' <summary>
''' Lets the user pick reference numbers from tblResGoodsControl and passes the choice back through
''' shared globals, not return values. Load opens the global SqlConn, runs a query filtered by the
''' clause in sStrwhereSd, and lists each Refno. Clicking the first column header checks or unchecks
''' every row at once. Button1 turns the checked rows into a Where ... in (...) clause in
''' sStrwhereRv and closes the form, while Button2 blanks sStrwhereRv and closes it, so sStrwhereSd
''' must be set before the form loads and sStrwhereRv read after it closes.
''' </summary>
Public Class PopupRef
    Dim Conn As New Cls_connection(StrConn)
    Dim ds As New DataSet
    Dim dt As New DataTable
    Dim dr As DataRow
    Dim flag As Integer = 0
    Dim flagvalid As Boolean = True
    Dim strsql As String = ""
    Dim AnyData As String()
    ''' <summary>
    ''' AnyData and wItem are reassigned to new instances for each row in Load, so earlier items
    ''' already added to the list are not changed.
    ''' </summary>
    Dim wItem As ListViewItem

    Private Sub lsRef_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsRef.ColumnClick
        Dim i As Integer
        If e.Column = 0 Then
            ' Only the first column header toggles. If every item is checked, all are cleared,
            ' otherwise all are checked: with 3 of 5 checked one click checks all 5 and a second
            ' click clears them. An empty list takes the clearing branch and does nothing.
            If lsRef.CheckedItems.Count = lsRef.Items.Count Then
                For i = 0 To lsRef.Items.Count - 1
                    lsRef.Items(i).Checked = False
                Next
            Else
                For i = 0 To lsRef.Items.Count - 1
                    lsRef.Items(i).Checked = True
                Next
            End If
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Blanking the filter means no selection from an earlier opening of the form is left
        ' behind for the caller.
        sStrwhereRv = ""
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim i As Integer
        Dim sAnyData As String = ""
        For i = 0 To lsRef.Items.Count - 1
            If lsRef.Items(i).Checked = True Then
                If sAnyData = "" Then
                    ' Each Refno is quoted with any inner quote doubled, and only later items get
                    ' a leading comma: checked AB'1 and C2 give 'AB''1','C2'.
                    sAnyData = "'" & Replace(lsRef.Items(i).SubItems(1).Text, "'", "''") & "'"
                Else
                    sAnyData = sAnyData & ",'" & Replace(lsRef.Items(i).SubItems(1).Text, "'", "''") & "'"
                End If
            End If
        Next
        ' With nothing checked, a message is shown, the form stays open and sStrwhereRv keeps its
        ' earlier value.
        If sAnyData <> "" Then
            sStrwhereRv = " Where Refno in (" & sAnyData & ")"
        Else
            MsgBox("ยังไม่ได้เลือก Reference ที่ต้องการ ยกเลิกเพื่อออกรายงาน กรุณาเลือกก่อน")
            Exit Sub
        End If
        Me.Close()
    End Sub

    Private Sub PopupRef_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SqlConn = Conn.OpenConnection("")
        ' sStrwhereSd is appended as it is, so it must be empty or a complete SQL tail such as a
        ' Where clause.
        Dim strsql As String = "Select * From tblResGoodsControl " & sStrwhereSd
        Dim sAnySql As String = ""

        ds = Conn.SelectDataset(strsql, "tblResGoodsControl", SqlConn)
        dt = ds.Tables("tblResGoodsControl")
        ' Existing items are cleared first so a reload does not list a reference twice.
        lsRef.Items.Clear()

        For Each dr In dt.Rows
            sAnySql = dr("Refno").ToString
            ' Column 0 is left blank and Refno goes in column 1, which Button1_Click reads back
            ' through SubItems(1); a DBNull Refno becomes an empty string here.
            AnyData = New String() {"", sAnySql}
            wItem = New ListViewItem(AnyData)
            lsRef.Items.Add(wItem)
        Next
    End Sub
End Class
