' A dialog renames the selected tab of the active MDI child. Load keeps the starting name and
' selects it. OK rejects an empty name, or writes the text to the tab and marks the tab control as
' changed. Escape and Enter in the text box call Cancel and OK.
Namespace appron
Public Class namechange

    ''' <summary>
    ''' Holds the text present at load, so an emptied entry can be put back.
    ''' </summary>
    Private Old_Name As String

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click

        If MenuNameChangeTBox.Text.Length = 0 Then
            MsgBox("新しい献立名が設定されていません。", MsgBoxStyle.Exclamation, "APPRON Ver.6.0")
            MenuNameChangeTBox.Text = Old_Name
            MenuNameChangeTBox.Focus()
            Exit Sub
        End If

        Me.DialogResult = DialogResult.OK

        Dim sample_grid As New DataGridView
        Dim tab_ctrl As New TabControl
        ' Relies on GetTabGrid handing back the active child's tab control in tab_ctrl, since the
        ' new one created above has no tab to select.
        appronbas.GetTabGrid(mainfrm.ActiveMdiChild, tab_ctrl, sample_grid)

        tab_ctrl.SelectedTab.Text = MenuNameChangeTBox.Text
        tab_ctrl.Tag = 1 '変更されたか？
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    '名称変更処理
    Private Sub namechange_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Read when the dialog loads, so a name put in the box before showing becomes the
        ' fallback.
        Old_Name = MenuNameChangeTBox.Text

        ' Selecting all the text lets the first keystroke replace the old name.
        MenuNameChangeTBox.SelectionStart = 0
        MenuNameChangeTBox.SelectionLength = MenuNameChangeTBox.Text.Length
    End Sub

    Private Sub MenuNameChangeTBox_KeyDown(sender As Object, e As KeyEventArgs) Handles MenuNameChangeTBox.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                ' Passes the key event on as EventArgs; neither click handler reads its arguments.
                Cancel_Button_Click(sender, e)
            Case Keys.Enter
                OK_Button_Click(sender, e)
        End Select
    End Sub

End Class '名称変更
End Namespace
