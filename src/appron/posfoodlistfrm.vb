' A pop-up picker placed just right of the current cell in the active MDI child's grid. It reports
' its outcome through the shared SelectedNicNamePos: -1 on load, the chosen index on double-click
' or Enter, and -9 on Escape.
Namespace appron
Public Class posfoodlistfrm

    Private Sub posfoodlistfrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SelectedNicNamePos = -1
        Dim LBNUM As Integer = FoodListBox.Items.Count

        ' At most 15 rows are shown plus one spare row. For example, 20 items give a height of 16
        ' × ItemHeight, and 3 items give 4 × ItemHeight.
        If LBNUM > 15 Then LBNUM = 15
        FoodListBox.Height = (LBNUM + 1) * FoodListBox.ItemHeight
        Me.ClientSize = FoodListBox.Size

        Dim grid As DataGridView = New DataGridView()
        Dim dtabcon As TabControl = New TabControl()
        GetTabGrid(mainfrm.ActiveMdiChild, dtabcon, grid)  'DTabcon,gridに値が入いる
        Dim Rect As Rectangle
        'セルの左上座標を取得する
        Rect = grid.GetCellDisplayRectangle(grid.CurrentCell.ColumnIndex, _
            grid.CurrentCell.RowIndex, False)

        'フォームを表示するスクリーン座標を求める
        Me.Location = grid.PointToScreen(Rect.Location)
        'フォームの位置を調整し，セルの左上に表示されるようにする
        Me.Left += Rect.Width

        ' The first item is preselected, so pressing Enter immediately chooses it.
        FoodListBox.SetSelected(0, True)

    End Sub

    Private Sub FoodListBox_DoubleClick(sender As Object, e As EventArgs) Handles FoodListBox.DoubleClick
        SelectedNicNamePos = FoodListBox.SelectedIndex
        ' Close, not Hide: under Mono a hidden modal dialog leaves its owner disabled.
        Me.Close()
    End Sub

    Private Sub FoodListBox_KeyDown(sender As Object, e As KeyEventArgs) Handles FoodListBox.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' -9 marks an explicit cancel, as distinct from the -1 set on load.
            SelectedNicNamePos = -9
            Me.Close()
        ElseIf e.KeyCode = Keys.Enter Then
            FoodListBox_DoubleClick(sender, e)
        End If
    End Sub

End Class
End Namespace
