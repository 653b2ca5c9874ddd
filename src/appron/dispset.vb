' Lets the user choose which components appear as extra read-only columns in the grids of the
' active MDI child. Load records which items start out checked, and OK compares the current checks
' against that record. If nothing changed, OK only closes the form. Otherwise each toggled item's
' column is added to or removed from every tab's grid, column 3 is refilled from IDtoNum, and the
' flag string is stored in tmp_dflag.
Imports System.ComponentModel

Namespace appron
Public Class dispset

    ''' <summary>
    ''' Holds the checked state of each list item at Load and at OK, indexed like
    ''' ComponentsCheckedListBox.Items, so the item count must not change in between.
    ''' </summary>
    Dim old_flags() As Boolean, new_flags() As Boolean

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        Dim default_flags As String

        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Dim is_changed As Boolean, cnt As Integer, line As Long

        default_flags = "11100000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000"
        ReDim new_flags(ComponentsCheckedListBox.Items.Count - 1)

        ' Check whether changed.
        is_changed = False
        With ComponentsCheckedListBox
            For cnt = 0 To .Items.Count - 1
                If (.CheckedItems.Contains(.Items(cnt))) Then
                    ' Mid is 1-based, so item cnt sets character cnt+5. With items 0 and 2 checked
                    ' the string begins 1110101, and the first four characters are never touched
                    ' here.
                    Mid(default_flags, cnt + 5, 1) = "1"
                    new_flags(cnt) = True
                Else
                    new_flags(cnt) = False
                End If
                If new_flags(cnt) <> old_flags(cnt) Then is_changed = True
            Next
        End With

        ' Return if it's not changed.
        If is_changed = False Then Me.Close() : Exit Sub

        Dim i As Integer, j As Integer, k As Integer

        Dim grid As DataGridView = New DataGridView()
        Dim tabs As TabControl = New TabControl()
        GetTabGrid(mainfrm.ActiveMdiChild, tabs, grid)

        k = 0

        With ComponentsCheckedListBox

            ' Add new items.
            For cnt = 0 To .Items.Count - 1
                ' After this line k counts the items up to cnt whose column already exists, so k+3
                ' keeps item columns in list order. For example, if items 0 and 2 are shown and
                ' item 1 is newly checked, k is 1 after item 0 and item 1 is inserted at index 4.
                If old_flags(cnt) = True Then k = k + 1
                If old_flags(cnt) <> new_flags(cnt) Then
                    If new_flags(cnt) = True Then
                        'CheckedListBox1の選択肢が初めてチェックされたもの→新DgvColumn挿入（ただしstr_num-1以下の番号は継続して利用しない・挿入しない）
                        For i = 0 To tabs.TabCount - 1
                            grid = tabs.TabPages(i).Controls(0)
                            Dim dgvc As New DataGridViewColumn
                            dgvc.Name = CStr(.Items(cnt))
                            ' New columns take their cell from column 3, so each grid needs at
                            ' least four columns; the column's template holds no value.
                            dgvc.CellTemplate = grid.Columns(3).CellTemplate
                            ' Tag is the zero-based index of this item's character in the flag
                            ' string, which is Mid position cnt+5.
                            dgvc.Tag = cnt + 4
                            grid.Columns.Insert(k + 3, dgvc)
                            With grid.Columns(k + 3)
                                .SortMode = DataGridViewColumnSortMode.NotSortable
                                .ReadOnly = True
                            End With
                        Next
                        k = k + 1
                    Else
                        'CheckedListBox1の選択肢のチェックが外された場合、挿入された新バーメニューとその下のコントロールを削除し、アイテム総数を一つ減らす
                        For i = 0 To tabs.TabCount - 1
                            grid = tabs.TabPages(i).Controls(0)
                            ' Removes the column by the name it was given at insertion; k is then
                            ' decremented to undo the increment this item got above.
                            grid.Columns.Remove(.Items(cnt))
                        Next
                        k = k - 1
                    End If
                End If
            Next

        End With

        ' ID from-to Num.
        For i = 0 To tabs.TabCount - 1
            tabs.SelectedTab = tabs.TabPages(i)
            grid = tabs.TabPages(i).Controls(0)
            mainfrm.ActiveMdiChild.ActiveControl = grid
            ' Skips the first and last rows. For every other row with an ID in column 0, column 3
            ' is rewritten through the current cell with the number IDtoNum returns.
            For j = 1 To grid.RowCount - 2
                If grid(0, j).Value <> "" Then
                    line = IDtoNum(grid(0, j).Value)
                    grid.CurrentCell = grid(3, j)
                    grid.CurrentCell.Value = line.ToString
                End If
            Next
            ' Leaves the current cell in column 1 of the last row. After the loop the first tab is
            ' selected again.
            grid.CurrentCell = grid(1, grid.RowCount - 1)
        Next
        tabs.SelectedTab = tabs.TabPages(0)

        tmp_dflag = default_flags

        Me.Close()
        tabs.Tag = 1

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dispset_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' OK later compares against this one snapshot to decide whether any grid needs changing.
        ReDim old_flags(ComponentsCheckedListBox.Items.Count - 1)

        Dim i As Integer

        With ComponentsCheckedListBox
            For i = 0 To .Items.Count - 1
                If .CheckedItems.Contains(.Items(i)) Then
                    old_flags(i) = True
                Else
                    old_flags(i) = False
                End If
            Next

        End With

    End Sub

    Private Sub SetDefaultButton_Click(sender As Object, e As EventArgs) Handles SetDefaultButton.Click
        Dim default_flags As String
        Dim i As Integer

        default_flags = "11100000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000"
        With ComponentsCheckedListBox
            For i = 0 To .Items.Count - 1
                If (.CheckedItems.Contains(.Items(i))) Then
                    Mid(default_flags, i + 5, 1) = "1"
                End If
            Next
        End With

        ' Saves the string as value dispflag under the current user's registry key. OK then
        ' rebuilds the same string, sets tmp_dflag again and applies the column changes.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\software\APPRONV60", "dispflag", default_flags)

        tmp_dflag = default_flags
        OK_Button_Click(sender, e)

    End Sub
End Class
End Namespace
