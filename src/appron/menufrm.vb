' Hosts one menu document as a child window whose tab pages each carry a data grid of foods with
' code, name, weight and row-number columns. Editing a cell looks the food up, fills its row and
' recalculates the grid, while removing rows or cards refreshes the status-bar totals across every
' tab. MenuTab.Tag acts as the unsaved-changes flag (1 after an accepted edit, 0 after saving) and
' Me.Tag holds the file path, empty until the menu is first saved. A shared counter of open menu
' windows decides when menus are enabled and when the last window tidies up.
Namespace appron
Public Class menufrm
    Private Old_Value As String

    Private Sub menufrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The saved window state is read back from the registry, falling back to Maximized when
        ' nothing was stored; FormClosed writes it.
        Me.WindowState = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\APPRONV60", "mdiform_s", FormWindowState.Maximized)
        ' An empty Tag marks a menu never saved, so FormClosing asks for a new file name instead
        ' of overwriting.
        Me.Tag = ""
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.UpdateStyles()
        m_ChildFormNumber += 1
        ' Only the first open menu window enables the menu commands; later ones find them already
        ' on.
        If (m_ChildFormNumber = 1) Then MenuSetActivate(True)
    End Sub

    Private Sub menufrm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        m_ChildFormNumber -= 1
        Try
            ' When the last menu window closes, the helper windows are hidden, commands disabled
            ' and this window's state remembered for the next Load; any error here is swallowed so
            ' closing always finishes.
            If (m_ChildFormNumber = 0) Then
                indexfrm.Hide()
                foodlistfrm.Hide()
                MenuSetActivate(False)
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\APPRONV60", "mdiform_s", CInt(Me.WindowState))
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub menufrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Dim filename As String = ""

        ' Tag 1 means unsaved edits: Cancel keeps the window open, Yes saves (new file via NewSave
        ' or the existing path via save_treat), and No falls through to close without saving.
        If MenuTab.Tag = 1 Then
            Select Case MsgBox(Me.Text + "を保存しますか?", vbYesNoCancel + vbQuestion, "APPRON Ver.6.0")
                Case vbCancel
                    '取消ボタンの場合終了処理中止
                    e.Cancel = True
                    Exit Sub
                Case MsgBoxResult.Yes
                    Activate()
                    If Me.Tag = "" Then
                        If Not NewSave(filename) Then
                            '取消ボタンの場合終了処理中止
                            e.Cancel = True
                            Exit Sub
                        Else
                            Me.Text = filename
                            Me.Tag = filename
                            MenuTab.Tag = 0
                        End If
                    Else
                        If Not save_treat(Me.Tag) Then
                            '取消ボタンの場合終了処理中止
                            e.Cancel = True
                            Exit Sub
                        End If
                        MenuTab.Tag = 0
                    End If
            End Select
        End If

        ' The Disposed handlers are detached so that disposing each grid while the window closes
        ' does not rerun UpDate_status over half-destroyed pages.
        For i = 0 To MenuTab.TabCount - 1
            RemoveHandler MenuTab.TabPages(i).Controls(0).Disposed, AddressOf Grid_Disposed
        Next

    End Sub

    Private Sub Grid_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs)

        'Cellに新しい値が入力されたとき発生

        Dim id_no As Long
        Dim wt As Double

        Dim fprop As FoodProperty = New FoodProperty
        Dim new_dGrid As DataGridView = MenuTab.SelectedTab.Controls(0)
        ' The handler is detached while this method writes cells itself, so its own writes do not
        ' re-enter it; it is attached again at the end.
        RemoveHandler new_dGrid.CellValueChanged, AddressOf Grid_CellValueChanged

        Select Case new_dGrid.CurrentCell.ColumnIndex
            Case 0  '食品番号
                id_no = IDtoNum(Trim(new_dGrid.Item(0, new_dGrid.CurrentCell.RowIndex).Value))
                If id_no = -1 Then MsgBox("指定した食品番号は存在しません。", vbCritical, "APPRON Ver.6.0")
            Case 1  '食品名
                id_no = NictoNum(Trim(new_dGrid.Item(1, new_dGrid.CurrentCell.RowIndex).Value))
                If id_no = -1 Then MsgBox("指定した食品は登録されていません。", vbCritical, "APPRON Ver.6.0")
            Case 2  '重量
                ' A weight change reuses the row's food code; with no code there is nothing to
                ' look up and the edit is undone.
                If new_dGrid.Item(0, new_dGrid.CurrentCell.RowIndex).Value = "" Then
                    id_no = -1
                Else
                    id_no = IDtoNum(Trim(new_dGrid.Item(0, new_dGrid.CurrentCell.RowIndex).Value))
                End If
            Case 3  '行番号
                id_no = CLng(new_dGrid.Item(3, new_dGrid.CurrentCell.RowIndex).Value)
        End Select

        ' A failed lookup (-1, or -9) puts back the value saved by Grid_CellBeginEdit.
        If id_no = -1 Or id_no = -9 Then
            new_dGrid.CurrentCell.Value = Old_Value
        Else
            If new_dGrid.Item(2, new_dGrid.CurrentCell.RowIndex).Value = "" Then
                ' A food entered without a weight defaults to 100, and unreadable weight text
                ' counts as 0; for example, typing a code into an empty row fills it as 100 of
                ' that food.
                wt = 100
            Else
                Try
                    wt = CDbl(new_dGrid.Item(2, new_dGrid.CurrentCell.RowIndex).Value)
                Catch ex As Exception
                    wt = 0
                End Try
            End If
            OneFoodGet(id_no, fprop)
            OneFoodSet(new_dGrid, new_dGrid.CurrentCell.RowIndex, fprop, wt)
            ReCalc(new_dGrid)

            Dim temp_str As String = new_dGrid.Item(1, new_dGrid.CurrentCell.RowIndex).Value
            new_dGrid.Item(1, new_dGrid.CurrentCell.RowIndex).Value = Nothing
            ' Filling the last row appends a fresh empty row and moves the cursor to its name cell
            ' so entry can continue; the name text is restored onto the row just filled.
            If new_dGrid.CurrentCell.RowIndex = new_dGrid.RowCount - 1 Then
                new_dGrid.RowCount += 1
                new_dGrid.CurrentCell = new_dGrid.Item(1, new_dGrid.RowCount - 1)
                new_dGrid.Item(1, new_dGrid.CurrentCell.RowIndex - 1).Value = temp_str
            Else

                new_dGrid.Item(1, new_dGrid.CurrentCell.RowIndex).Value = temp_str

            End If
            MenuTab.Tag = 1
        End If
        AddHandler new_dGrid.CellValueChanged, AddressOf Grid_CellValueChanged
        UpDate_status()
    End Sub

    Private Sub Grid_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs)
        Dim new_dGrid As DataGridView = MenuTab.SelectedTab.Controls(0)
        ' Remembers the cell's value before editing so a rejected entry can be restored.
        Old_Value = new_dGrid.CurrentCell.Value
    End Sub

    Private Sub Grid_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs)
        ' Mono's grid also removes its rows while it is disposed, taken off its card (a window closing,
        ' a card deleted): there is nothing to recount then.
        If CType(sender, DataGridView).Parent Is Nothing Then Exit Sub
        Dim new_dGrid As DataGridView = MenuTab.SelectedTab.Controls(0)
        ' A pending edit is committed first so ReCalc sees current values.
        If new_dGrid.IsCurrentCellInEditMode Then new_dGrid.EndEdit()
        RemoveHandler new_dGrid.CellValueChanged, AddressOf Grid_CellValueChanged
        ReCalc(new_dGrid)
        AddHandler new_dGrid.CellValueChanged, AddressOf Grid_CellValueChanged
        UpDate_status()
    End Sub

    Private Sub MenuTab_ControlAdded(sender As Object, e As ControlEventArgs) Handles MenuTab.ControlAdded

        Dim new_dGrid As New DataGridView
        ' tmp_dflag holds one '1' or '0' character per component, read from position i+1; for
        ' example "101…" shows components 0 and 2 and hides 1.
        Dim dispFlag(TOTAL_COMP_NUM) As Boolean
        For i = 0 To TOTAL_COMP_NUM
            If CInt(Mid(tmp_dflag, i + 1, 1)) = 1 Then
                dispFlag(i) = True
            Else
                dispFlag(i) = False
            End If
        Next
        Add_dGrid(MenuTab, new_dGrid, dispFlag)
        AddHandler new_dGrid.CellValueChanged, AddressOf Grid_CellValueChanged      'CellValueChangedイベント追加
        AddHandler new_dGrid.CellBeginEdit, AddressOf Grid_CellBeginEdit
        AddHandler new_dGrid.RowsRemoved, AddressOf Grid_RowsRemoved    '行削除（食品解体）直後に集計処理
        AddHandler new_dGrid.CellMouseDown, AddressOf Grid_CellMouseDown
        AddHandler new_dGrid.Disposed, AddressOf Grid_Disposed
        ' Focus goes to the new grid so typing can start at once.
        Me.ActiveControl = new_dGrid
        Statuslbl01.Text = MenuTab.TabCount
    End Sub

    '   status表示の更新
    Private Sub UpDate_status()
        Dim iRow As Integer
        Dim iCol As Integer
        Dim curr As DataGridView
        Dim c_foodnum As Integer = 0
        Statuslbl01.Text = MenuTab.TabCount
        Dim c_sumweight As Double = 0
        For iCol = 0 To MenuTab.TabCount - 1
            curr = MenuTab.TabPages(iCol).Controls(0)
            Dim f_num As Integer = 0
            ' Row 0 is skipped when counting foods because its weight cell is read below as the
            ' card's total.
            For iRow = 1 To curr.RowCount - 1
                If curr.Item(0, iRow).Value <> "" Then
                    f_num = f_num + 1
                End If
            Next
            c_foodnum = c_foodnum + f_num
            If curr.Item(2, 0).Value <> "" Then
                c_sumweight = c_sumweight + CDbl(curr.Item(2, 0).Value)
            End If
        Next
        ' Total weight is shown with thousands separators and one decimal, so 1234.56 becomes
        ' "1,234.6".
        Statuslbl02.Text = Format(c_sumweight, "###,##0.0")
        Statuslbl03.Text = c_foodnum
    End Sub
    '   メニュー内容が変更されたときの更新処理
    Private Sub Grid_Disposed(sender As Object, e As EventArgs)
        ' A grid disposed when its card is deleted no longer counts, so the totals are recomputed.
        UpDate_status()
    End Sub

    Private Sub MenuTab_DoubleClick(sender As Object, e As EventArgs) Handles MenuTab.DoubleClick
        ' The rename dialog starts from the selected card's current title.
        namechange.MenuNameChangeTBox.Text = MenuTab.SelectedTab.Text
        namechange.ShowDialog()
    End Sub

    Private Sub Grid_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs)
        If e.Button = MouseButtons.Right Then
            Dim new_dGrid As DataGridView = MenuTab.SelectedTab.Controls(0)
            ' Opens the calculator only for a right click on the current cell when that cell is a
            ' non-empty weight.
            If Not ((Not (new_dGrid.CurrentCell.ColumnIndex = 2)) Or new_dGrid.CurrentCell.Value = "") AndAlso (e.ColumnIndex = new_dGrid.CurrentCell.ColumnIndex And
                e.RowIndex = new_dGrid.CurrentCell.RowIndex) Then
                ' Mono's click has opened the cell's editor: its text would otherwise overwrite the
                ' weight that the calculator writes once the cell is left.
                new_dGrid.EndEdit()
                calculator.ShowDialog()
            End If
        End If
    End Sub
    Private Sub Statuslbl00_2_Click(sender As Object, e As EventArgs) Handles Statuslbl00_2.Click

    End Sub
End Class
End Namespace
