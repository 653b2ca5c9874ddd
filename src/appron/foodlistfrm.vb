' Food picker window that writes the chosen item's line number into column 3 of the active MDI
' child's grid. The number comes from the group selected in indexfrm plus the position within
' FoodListBox. Closing, Escape and Cancel only hide the window, after saving its position, size
' and always-on-top state to the registry; Load restores them.
Namespace appron
Public Class foodlistfrm

    Private Sub FoodListBox_DoubleClick(sender As Object, e As EventArgs) Handles FoodListBox.DoubleClick

        Dim line As Integer

        Dim i As Integer

        line = 1

        ' Each earlier group adds its EACH_GROUP_NUM count plus one. With counts 5 and 3 before
        ' group 2 and item 4 selected, line = 1 + 6 + 4 + 4 = 15.
        For i = 0 To indexfrm.IndexListBox.SelectedIndex - 1
            line += EACH_GROUP_NUM(i) + 1
        Next

        line = line + FoodListBox.SelectedIndex

        Dim grid As DataGridView = New DataGridView()
        Dim tabs As TabControl = New TabControl()
        GetTabGrid(mainfrm.ActiveMdiChild, tabs, grid)

        ' Fills the current row when its column 0 is empty, otherwise the last row.
        If grid(0, grid.CurrentCell.RowIndex).Value = "" Then
            grid.CurrentCell = grid(3, grid.CurrentCell.RowIndex)
        Else
            grid.CurrentCell = grid(3, grid.RowCount - 1)
        End If
        grid.CurrentCell.Value = line.ToString

    End Sub


    Private Sub foodlistfrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' The close is cancelled, so the same instance stays alive to be shown again.
        e.Cancel = True
        FoodCancelButton_Click(sender, e)

    End Sub


    Private Sub foodlistfrm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.Escape Then
            FoodCancelButton_Click(sender, e)
        Else
            ' Any other key first ensures an item is selected, so Enter never picks with index -1.
            If FoodListBox.SelectedIndex = -1 Then
                FoodListBox.SelectedIndex = 0
            End If
            If e.KeyCode = Keys.Enter Then
                FoodListBox_DoubleClick(sender, e)
            End If
        End If

    End Sub

    Private Sub foodlistfrm_Load(sender As Object, e As EventArgs) Handles Me.Load

        With My.Computer.Registry
            Me.Location = New Point(.GetValue("HKEY_CURRENT_USER\software\APPRONV60", "food_x", 730), .GetValue("HKEY_CURRENT_USER\software\APPRONV60", "food_y", 29))
            Me.Width = .GetValue("HKEY_CURRENT_USER\software\APPRONV60", "food_w", 250)
            Me.Height = .GetValue("HKEY_CURRENT_USER\software\APPRONV60", "food_h", 622)
            ' TopMost is saved as a Boolean and read back through CBool, defaulting to True.
            Me.TopMost = CBool(.GetValue("HKEY_CURRENT_USER\software\APPRONV60", "food_m", CStr(True)))
            FoodCheckBox.Checked = Me.TopMost
        End With


        ' This throws if FoodListBox is empty, so the list must hold at least one item by Load.
        FoodListBox.SelectedIndex = 0
        FoodListBox.Focus()

    End Sub

    Private Sub FoodOKButton_Click(sender As Object, e As EventArgs) Handles FoodOKButton.Click

        If FoodListBox.SelectedIndex = -1 Then
            FoodListBox.SelectedIndex = 0
        End If

        FoodListBox_DoubleClick(sender, e)

    End Sub

    Private Sub FoodCancelButton_Click(sender As Object, e As EventArgs) Handles FoodCancelButton.Click


        With My.Computer.Registry
            .SetValue("HKEY_CURRENT_USER\software\APPRONV60", "food_x", Me.Location.X)
            .SetValue("HKEY_CURRENT_USER\software\APPRONV60", "food_y", Me.Location.Y)
            .SetValue("HKEY_CURRENT_USER\software\APPRONV60", "food_w", Me.Width)
            .SetValue("HKEY_CURRENT_USER\software\APPRONV60", "food_h", Me.Height)
            .SetValue("HKEY_CURRENT_USER\software\APPRONV60", "food_m", Me.TopMost)
        End With

        Me.Hide()

    End Sub

    Private Sub FoodCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles FoodCheckBox.CheckedChanged

        If FoodCheckBox.Checked = True Then
            Me.TopMost = True
        Else
            Me.TopMost = False
        End If

    End Sub
End Class
End Namespace
