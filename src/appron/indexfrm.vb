' Shows a list of food groups and, when one is picked by double-click, Enter or OK, fills
' foodlistfrm's list box with that group's names from FoodNames and brings foodlistfrm up. The
' form is reused rather than closed. Closing and Escape both route to the cancel handler, which
' hides foodlistfrm, saves this form's position and TopMost setting to the registry, and hides
' this form. Load reads those values back.
Namespace appron
Public Class indexfrm
    Private Sub IndexListBox_DoubleClick(sender As Object, e As EventArgs) Handles IndexListBox.DoubleClick
        Dim GPtmp As Integer = IndexListBox.SelectedIndex
        Dim fp As Integer
        foodlistfrm.FoodListBox.Items.Clear()
        foodlistfrm.FoodListBox.BeginUpdate()
        ' The upper bound is inclusive, so EACH_GROUP_NUM holds the last index of the group: a
        ' value of 4 adds five names (indices 0 to 4).
        For fp = 0 To EACH_GROUP_NUM(GPtmp)
            foodlistfrm.FoodListBox.Items.Add(FoodNames(GPtmp)(fp))
        Next
        foodlistfrm.FoodListBox.EndUpdate()
        foodlistfrm.Text = "食品名一覧: " & IndexListBox.SelectedItem.ToString
        foodlistfrm.Show()
        foodlistfrm.BringToFront()

    End Sub

    Private Sub indexfrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The close is cancelled so the form only hides, and its list and settings are kept for
        ' the next Show.
        e.Cancel = True
        IndexCancelButton_Click(sender, e)
    End Sub

    Private Sub indexfrm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            IndexCancelButton_Click(sender, e)
            Return
        End If

        ' Any key other than Escape makes sure an item is selected, so that the Enter branch below
        ' always has a group to open.
        If IndexListBox.SelectedIndex = -1 Then
            IndexListBox.SelectedIndex = 0
        End If

        If e.KeyCode = Keys.Enter Then
            IndexListBox_DoubleClick(sender, e)
        End If
    End Sub

    Private Sub indexfrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        With My.Computer.Registry
            ' The defaults 568,125 apply when no position has been saved yet.
            Me.Location = New Point(CInt(.GetValue("HKEY_CURRENT_USER\software\APPRONV60", "index_x", 568)), CInt(.GetValue("HKEY_CURRENT_USER\software\APPRONV60", "index_y", 125)))
            ' The default "True" makes the form stay on top on first run, and the checkbox is
            ' synced to match.
            Me.TopMost = CBool(.GetValue("HKEY_CURRENT_USER\software\APPRONV60", "index_m", "True"))
            IndexCheckBox.Checked = Me.TopMost
        End With
        IndexListBox.SelectedIndex = 0
        IndexListBox.Focus()
    End Sub

    Private Sub IndexOKButton_Click(sender As Object, e As EventArgs) Handles IndexOKButton.Click
        If IndexListBox.SelectedIndex = -1 Then IndexListBox.SelectedIndex = 0
        IndexListBox_DoubleClick(sender, e)
    End Sub
    Private Sub IndexCancelButton_Click(sender As Object, e As EventArgs) Handles IndexCancelButton.Click
        Try
            ' Any exception from hiding foodlistfrm is swallowed so that the settings are still
            ' saved and this form still hides.
            foodlistfrm.Hide()
        Catch ex As Exception

        End Try

        With My.Computer.Registry
            .SetValue("HKEY_CURRENT_USER\software\APPRONV60", "index_x", Me.Location.X)
            .SetValue("HKEY_CURRENT_USER\software\APPRONV60", "index_y", Me.Location.Y)
            .SetValue("HKEY_CURRENT_USER\software\APPRONV60", "index_m", Me.TopMost)
        End With

        Me.Hide()
    End Sub

    Private Sub IndexCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles IndexCheckBox.CheckedChanged
        If IndexCheckBox.Checked Then
            Me.TopMost = True
        Else
            Me.TopMost = False
        End If
    End Sub

End Class
End Namespace
