''' <summary>
''' The member dialog's grid. Mono's grid, bound to a DataTable, loses what is typed into its
''' new-row line (*): its OnUserAddedRow runs twice, commits an empty row and leaves the typed one
''' pending. Under Mono an edit that starts on * therefore goes into a row added to the table,
''' which the grid shows above *. On .NET the base grid does it all.
''' </summary>
Public Class MemberGridView
    Inherits DataGridView

    Private Function IsMonoTable() As Boolean
        Return Type.GetType("Mono.Runtime") IsNot Nothing AndAlso TypeOf DataSource Is DataTable
    End Function

    Protected Overrides Sub OnUserAddedRow(e As DataGridViewRowEventArgs)
        If Not IsMonoTable() Then
            MyBase.OnUserAddedRow(e)
        ElseIf CurrentCell IsNot Nothing AndAlso CurrentCell.RowIndex <> NewRowIndex Then
            ' The binding position cannot reach *, so Mono moved the current cell up to the last
            ' row; it goes back, or typing would overwrite that row.
            CurrentCell = Item(CurrentCell.ColumnIndex, NewRowIndex)
        End If
    End Sub

    Protected Overrides Sub OnCellBeginEdit(e As DataGridViewCellCancelEventArgs)
        If IsMonoTable() AndAlso e.RowIndex = NewRowIndex Then
            e.Cancel = True
            Dim table As DataTable = CType(DataSource, DataTable)
            table.Rows.Add(table.NewRow())
            CurrentCell = Item(e.ColumnIndex, e.RowIndex)
            BeginEdit(True)
        Else
            MyBase.OnCellBeginEdit(e)
        End If
    End Sub

End Class
