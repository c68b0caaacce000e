''' <summary>
''' Mono's DataGridView loses a row typed into the new-row line of a grid bound to a DataTable: it
''' runs its new-row handling twice, so the row shown is not the one being edited. The master
''' screens call HookNewRow where they bind their grid; entering the new-row line then adds a real
''' row to the table instead, and such a row left empty is removed again. A combo cell picked there
''' gets its entry's value, not the text Mono's combo cell stores.
''' </summary>
Module modGridNewRow
    Private ReadOnly lines As New Dictionary(Of DataGridView, NewRowLine)

    ''' <summary>Call after each binding of the grid to its DataTable.</summary>
    Public Sub HookNewRow(ByVal dg As DataGridView)
        If Not lines.ContainsKey(dg) Then
            lines(dg) = New NewRowLine With {.Grid = dg}
            AddHandler dg.Disposed, Sub() lines.Remove(dg)
        End If
        lines(dg).Table = dg.DataSource
    End Sub

    Private Class NewRowLine
        Public WithEvents Grid As DataGridView
        Public WithEvents Table As DataTable
        ' The row added for the user, until it is left.
        Private added As DataRow

        ' An import binds the grid to its own table; rows added in the new-row line go to that table.
        Private Sub Grid_DataSourceChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Grid.DataSourceChanged
            If TypeOf Grid.DataSource Is DataTable Then Table = Grid.DataSource
        End Sub

        Private Sub Grid_CellEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Grid.CellEnter
            If e.RowIndex <> Grid.NewRowIndex OrElse Not Grid.AllowUserToAddRows Then Return
            Grid.AllowUserToAddRows = False
            added = Table.NewRow()
            Table.Rows.Add(added)
            Grid.CurrentCell = Grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CType(r.DataBoundItem, DataRowView).Row Is added).Cells(e.ColumnIndex)
            Grid.BeginInvoke(New MethodInvoker(Sub() Grid.AllowUserToAddRows = True))
        End Sub

        ' Deleting the last row, or clearing the table to reload it, must not step into the new-row line.
        Private Sub Table_RowDeleting(ByVal sender As Object, ByVal e As EventArgs) Handles Table.RowDeleting, Table.TableClearing
            If Not Grid.AllowUserToAddRows Then Return
            Grid.AllowUserToAddRows = False
            Grid.BeginInvoke(New MethodInvoker(Sub() Grid.AllowUserToAddRows = True))
        End Sub

        ' Mono's grid clears the selection when the current row is deleted; the other rows selected are
        ' selected again, for Authority's Delete, which goes on through them.
        Private selected As List(Of DataRow)

        Private Sub Table_RowDeletingSelected(ByVal sender As Object, ByVal e As DataRowChangeEventArgs) Handles Table.RowDeleting
            selected = Grid.SelectedRows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CType(r.DataBoundItem, DataRowView).Row).ToList()
        End Sub

        Private Sub Table_RowDeleted(ByVal sender As Object, ByVal e As DataRowChangeEventArgs) Handles Table.RowDeleted
            For Each r In Grid.Rows.Cast(Of DataGridViewRow)().Where(Function(x) Not x.IsNewRow AndAlso selected.Contains(CType(x.DataBoundItem, DataRowView).Row))
                r.Selected = True
            Next
        End Sub

        ' The row left is checked once the move is over and its typed value is in the table.
        Private Sub Grid_RowLeave(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Grid.RowLeave
            Dim row = added
            Grid.BeginInvoke(New MethodInvoker(Sub() DropEmpty(row, True)))
        End Sub

        ' Leaving the grid, such as pressing Save, ends the edit (Mono's grid leaves the current row in
        ' edit, out of GetChanges) and drops the empty row before Save reads the table.
        Private Sub Grid_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles Grid.Leave
            Grid.EndEdit()
            Grid.BindingContext(Grid.DataSource).EndCurrentEdit()
            DropEmpty(added, False)
        End Sub

        ' Mono's combo cell stores the text of the entry picked; the table keeps the entry's ValueMember.
        Private Sub Grid_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Grid.CellValueChanged
            Dim col = TryCast(Grid.Columns(e.ColumnIndex), DataGridViewComboBoxColumn)
            Dim list = TryCast(col?.DataSource, DataTable)
            If list Is Nothing OrElse e.RowIndex < 0 Then Return
            Dim cell = Grid(e.ColumnIndex, e.RowIndex)
            Dim text = If(cell.Value, "").ToString()
            If list.Rows.Cast(Of DataRow)().Any(Function(r) r(col.ValueMember).ToString() = text) Then Return
            Dim picked = list.Rows.Cast(Of DataRow)().FirstOrDefault(Function(r) r(col.DisplayMember).ToString() = text)
            If picked IsNot Nothing Then cell.Value = picked(col.ValueMember)
        End Sub

        ' Mono's grid selects the row whose header is clicked but leaves the current row where it was
        ' (and raises no RowHeaderMouseClick); the screens' Delete removes the current row, so the row
        ' clicked is made current, as on .NET, and the rows selected stay so.
        Private Sub Grid_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Grid.MouseClick
            Dim hit = Grid.HitTest(e.X, e.Y)
            If hit.Type <> DataGridViewHitTestType.RowHeader OrElse hit.RowIndex = Grid.NewRowIndex OrElse Grid.CurrentCell?.RowIndex = hit.RowIndex Then Return
            Dim chosen = Grid.SelectedRows.Cast(Of DataGridViewRow)().ToList()
            Grid.CurrentCell = Grid(If(Grid.CurrentCell?.ColumnIndex, Grid.Columns.GetFirstColumn(DataGridViewElementStates.Visible).Index), hit.RowIndex)
            Grid.ClearSelection()
            chosen.ForEach(Sub(r) r.Selected = True)
        End Sub

        Private Sub DropEmpty(ByVal row As DataRow, ByVal keepCurrent As Boolean)
            If row Is Nothing OrElse row.RowState = DataRowState.Detached Then Return
            If keepCurrent AndAlso TryCast(Grid.CurrentRow?.DataBoundItem, DataRowView)?.Row Is row Then Return
            If row.ItemArray.All(Function(v) IsDBNull(v)) Then row.Delete()
        End Sub
    End Class
End Module
