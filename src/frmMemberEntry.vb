''' <summary>
''' Lets the user edit the shared member table dtEntryMember in a grid. Load binds and styles the
''' grid and snapshots the table. The buttons and keys move, delete and undo rows, and closing is
''' refused while a row lacks a name. Undo swaps in a copy of the snapshot and reruns the load
''' handler, so that setup must stay repeatable. Closing finds the name cell by the grid column name
''' 氏名 given at load, and the edit box for the Name and Belong fields goes through MaxLengthOver.
''' </summary>
Public Class frmMemberEntry
    ''' <summary>
    ''' Copy of dtEntryMember taken each time the load handler runs; undo restores from it.
    ''' </summary>
    Dim dtBuckUp As DataTable

    Private Sub frmMemberEntry_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim row As DataGridViewRow

        ' Rows are checked in table order and the loop stops at the first empty Name, so one
        ' message shows. The grid row at the same index is used, which holds because sorting is
        ' turned off. A DBNull value gives an empty string here, so it counts as missing.
        For Each dr As DataRow In dtEntryMember.Rows
            row = dgvMember.Rows.Item(dtEntryMember.Rows.IndexOf(dr))
            If dr.Item("Name").ToString.Length = 0 Then
                row.Cells("氏名").Selected = True
                If dr.Item("Belong").ToString.Length = 0 Then
                    MsgBox("未入力の行が存在します", MsgBoxStyle.Critical, "エラー")
                Else
                    MsgBox("氏名が未入力です", MsgBoxStyle.Critical, "エラー")
                End If

                e.Cancel = True
                Exit For
            End If
        Next
    End Sub


    Private Sub frmMemberEntry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        With dgvMember
            ''データ作成
            .DataSource = dtEntryMember

            ' Taken after binding; when undo reruns this handler the restored table is copied
            ' again, so the snapshot keeps the same contents.
            dtBuckUp = dtEntryMember.Copy()

            ''テーブルの表示設定
            'ヘッダーのスタイルを設定する
            .EnableHeadersVisualStyles = False
            With .ColumnHeadersDefaultCellStyle
                'ヘッダーの背景色を設定
                .BackColor = Color.MidnightBlue
                'ヘッダーの文字色を設定
                .ForeColor = Color.White
                'ヘッダーのテキストの配置を中央揃え
                .Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            With .RowHeadersDefaultCellStyle
                '行見出し背景色
                .BackColor = Color.RoyalBlue
                '文字色
                .ForeColor = Color.White
            End With
            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single

            With .AlternatingRowsDefaultCellStyle
                '行の背景色
                .BackColor = Color.LightCyan
            End With

            '複数行選択不可
            .MultiSelect = False
            'サイズ変更不可
            .AllowUserToResizeColumns = False
            .AllowUserToResizeRows = False

            'imeひらがな
            .ImeMode = Windows.Forms.ImeMode.Hiragana

            .Size = New Size(365, 250)

            '行見出しの幅
            .RowHeadersWidth = 46

            ''各列の設定
            For Each c As DataGridViewColumn In .Columns
                With c
                    '並び替え機能不可
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                    '各列の幅
                    .Width = 150
                End With
            Next

            .ScrollBars = ScrollBars.Vertical

            ''行ヘッダーの設定
            .TopLeftHeaderCell.Value = "No."

            ''列名
            .Columns(0).Name = "氏名"
            .Columns(0).HeaderText = "氏名"

            .Columns(1).Name = gBelong
            .Columns(1).HeaderText = gBelong
        End With
    End Sub

    Private Sub dgvMember_CellPainting(sender As Object, e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles dgvMember.CellPainting
        ' Only row header cells of real rows (column -1, row 0 or more) are drawn here: the
        ' default paint runs first, then the 1-based number goes on top, so row index 4 shows "5".
        If e.ColumnIndex < 0 AndAlso e.RowIndex >= 0 Then
            'セルを描画する
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)

            'RowHeaderCell のテキストを描画する範囲を決定する
            Dim indexRect As Rectangle = e.CellBounds
            indexRect.Inflate(-2, -2)
            'RowHeaderCell のテキストを描画する
            TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString(), e.CellStyle.Font, indexRect, e.CellStyle.ForeColor, TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
            ' Marks the cell as painted so the grid does not draw over the number.
            e.Handled = True
        End If
    End Sub

    Private Sub btnUp_Click(sender As Object, e As System.EventArgs) Handles btnUp.Click
        RowSwap(-1)
    End Sub

    Private Sub btnDown_Click(sender As Object, e As System.EventArgs) Handles btnDown.Click
        RowSwap(1)
    End Sub

    Private Sub RowSwap(ByVal pUpDown As Integer)
        Dim idx As Integer

        For Each cel As DataGridViewCell In dgvMember.SelectedCells
            idx = cel.RowIndex
            With dtEntryMember
                ' And binds tighter than Or, so this reads (up and neither the first row nor the
                ' new-row line) or (down and not last row).
                If pUpDown < 0 And idx > 0 And idx < .Rows.Count Or pUpDown > 0 And idx < .Rows.Count - 1 Then
                    ' Values are swapped rather than DataRow objects being moved, so row positions
                    ' and row count stay unchanged.
                    Dim Row1 As Object() = .Rows(idx).ItemArray
                    Dim Row2 As Object() = .Rows(idx + pUpDown).ItemArray

                    .Rows(idx).ItemArray = Row2
                    .Rows(idx + pUpDown).ItemArray = Row1

                    ' The current cell follows the moved values, so repeated clicks keep moving
                    ' the same entry.
                    dgvMember.CurrentCell = dgvMember.Item(cel.ColumnIndex, idx + pUpDown)
                End If
            End With
        Next
    End Sub


    Private Sub btnDelete_Click(sender As Object, e As System.EventArgs) Handles btnDelete.Click
        Dim idx As Integer

        For Each cel As DataGridViewCell In dgvMember.SelectedCells
            idx = cel.RowIndex
            ' A selected cell on the grid's new-row line has an index equal to Rows.Count and is
            ' skipped.
            If dtEntryMember.Rows.Count > 0 AndAlso idx < dtEntryMember.Rows.Count Then
                ' The current cell is dropped first: Mono's grid otherwise keeps a current cell with
                ' no column after the last row goes, and the next move or undo throws.
                dgvMember.CurrentCell = Nothing
                dtEntryMember.Rows.RemoveAt(idx)
            End If
        Next
    End Sub

    Private Sub dgvMember_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgvMember.EditingControlShowing
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            Dim colName As String = CType(sender, DataGridView).CurrentCell.OwningColumn.DataPropertyName

            'テキストボックス変更時のイベントを削除
            RemoveHandler e.Control.TextChanged, AddressOf dgvMember_TextChanged
            ' DataPropertyName holds the table's column name, not the grid column name given at
            ' load.
            If colName = "Name" OrElse colName = "Belong" Then
                AddHandler e.Control.TextChanged, AddressOf dgvMember_TextChanged
            End If
        End If
    End Sub

    Private Sub dgvMember_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim tBox As TextBox = DirectCast(sender, TextBox)
        Dim idx As Integer = tBox.SelectionStart
        Dim str As String = tBox.Text

        ' Only when MaxLengthOver returns True are the text and caret written back from str and
        ' idx as they stand after the call; the caret is set again because assigning Text moves
        ' it.
        If MaxLengthOver(idx, str, 20) = True Then
            tBox.Text = str
            tBox.SelectionStart = idx
        End If
    End Sub

    Private Sub btnUndo_Click(sender As Object, e As System.EventArgs) Handles btnUndo.Click
        ' Copying again keeps the snapshot intact for later undos; the grid is bound to the new
        ' table as at load, which also names its new columns again.
        dtEntryMember = dtBuckUp.Copy()
        frmMemberEntry_Load(Me, EventArgs.Empty)
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData
            ' keyData must match exactly, so Ctrl+Shift+Z is not caught. Returning True consumes
            ' the key so the grid or its edit box does not also act on it.
            Case Keys.Control Or Keys.Z
                btnUndo.PerformClick()

                Return True

            Case Keys.Escape
                btnClose.PerformClick()

                Return True
            Case Else
                Return MyBase.ProcessCmdKey(msg, keyData)
        End Select
    End Function
End Class
