' Provides a small calculator form that edits the current cell of the grid found in the main
' form's active MDI child. Button clicks and keystrokes are both turned into one key string and
' passed to SendKeyProc. SendKeyProc keeps the running total in Old_Val, the pending operator in
' Operatorlbl and the start-new-number state in opcflag. Operators are applied left to right as
' each one is pressed, with no precedence. "OK" writes the display back to the grid cell and
' closes the form.
Namespace appron
Public Class calculator
    ''' <summary>
    ''' Left operand for the pending operator; it is refreshed from the display each time an
    ''' operator key is handled.
    ''' </summary>
    Public Old_Val As Double '計算結果保存用変数
    ''' <summary>
    ''' True after load, an operator, clear, equals or a waste adjustment. The next digit then
    ''' replaces the display, and a further operator key does not reapply the pending one.
    ''' </summary>
    Public opcflag As Boolean '演算子重複フラグ

    Private Sub calculator_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim grid As New DataGridView, tabc As New TabControl
        GetTabGrid(mainfrm.ActiveMdiChild, tabc, grid)
        '電卓起動時のテキストボックス値
        CalDisplay.Text = Format(CDbl(grid.CurrentCell.Value), "#########.#")

        '演算子重複フラグを解除
        Operatorlbl.Text = ""
        Old_Val = 0
        opcflag = True

    End Sub

    Private Sub NumberClickHandler_Click(sender As Object, e As EventArgs _
        ) Handles Button_7.Click, Button_8.Click, Button_9.Click, _
        Button_4.Click, Button_5.Click, Button_6.Click, _
        Button_1.Click, Button_2.Click, Button_3.Click, _
        Button_0.Click, Button_P.Click, Button_A.Click, _
        Button_S.Click, Button_M.Click, Button_D.Click, _
        Equal_Button.Click, Enter_Button.Click, Button_C.Click, _
        AddRefuseButton.Click, SubRefuseButton.Click
        Dim btn As Button
        btn = DirectCast(sender, Button)
        ' Full-width dot and equals captions are rewritten to the ASCII keys SendKeyProc matches;
        ' the new caption stays on the button.
        Select Case btn.Text
            Case "・"
                btn.Text = "."
            Case "＝"
                btn.Text = "="
        End Select
        SendKeyProc(btn.Text)
    End Sub

    Private Sub calculator_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Dim KeyName As String = e.KeyChar

        'Escapeキーでフォームを閉じる
        If e.KeyChar = ChrW(Keys.Escape) Then Close() : Exit Sub

        Select Case e.KeyChar
            Case "0" To "9", ".", "C", "c", "=", "+", "-", "*", "/"
            Case Else
                Exit Sub
        End Select

        ' Converts ASCII operators to the full-width symbols that SendKeyProc and Operatorlbl use;
        ' digits, dot, C and = pass through unchanged.
        Select Case e.KeyChar
            Case "+" : KeyName = "＋"
            Case "-" : KeyName = "－"
            Case "*" : KeyName = "×"
            Case "/" : KeyName = "÷"
        End Select
        SendKeyProc(KeyName) '入力されたキーを計算式に反映する
    End Sub

    '押されたボタンの値を処理する
    Private Sub SendKeyProc(skey As String)
        Dim grid As New DataGridView, tabc As New TabControl
        GetTabGrid(mainfrm.ActiveMdiChild, tabc, grid)
        Try
            ' 入力されたキーにより分岐
            Select Case skey
                Case "0" To "9", "."
                    ' Both statements after Then belong to the single-line If, so the flag is
                    ' cleared only when the display is replaced.
                    If opcflag = True Then CalDisplay.Text = "" : opcflag = False
                    CalDisplay.Text += skey

                Case "＋", "－", "×", "÷"
                    ' Chains operations: with 2, ＋, 3 entered, pressing × computes 5, stores it in
                    ' Old_Val and makes × the pending operator.
                    If Operatorlbl.Text <> "" And opcflag = False Then
                        '演算子を実施する
                        Select Case Operatorlbl.Text
                            Case "＋" : CalDisplay.Text = Old_Val + CDbl(CalDisplay.Text)
                            Case "－" : CalDisplay.Text = Old_Val - CDbl(CalDisplay.Text)
                            Case "×" : CalDisplay.Text = Old_Val * CDbl(CalDisplay.Text)
                            Case "÷" : CalDisplay.Text = Old_Val / CDbl(CalDisplay.Text)
                        End Select
                    End If
                    Operatorlbl.Text = skey
                    Old_Val = CDbl(CalDisplay.Text)
                    opcflag = True

                Case "C", "c"
                    CalDisplay.Text = ""
                    Operatorlbl.Text = ""
                    opcflag = True

                Case "=", "OK"
                    If opcflag = False Then
                        '演算子を実施する
                        Select Case Operatorlbl.Text
                            Case "＋" : CalDisplay.Text = Old_Val + CDbl(CalDisplay.Text)
                            Case "－" : CalDisplay.Text = Old_Val - CDbl(CalDisplay.Text)
                            Case "×" : CalDisplay.Text = Old_Val * CDbl(CalDisplay.Text)
                            Case "÷" : CalDisplay.Text = Old_Val / CDbl(CalDisplay.Text)
                        End Select
                    End If
                    Select Case skey
                        Case "="
                            Operatorlbl.Text = ""
                            opcflag = True
                        Case "OK"
                            ' Writes the result with thousands separators and one decimal place,
                            ' so 1234.56 becomes 1,234.6.
                            grid.CurrentCell.Value = Format(CDbl(CalDisplay.Text), "##,##0.0")
                            Close()
                            Exit Sub
                    End Select

                Case "廃棄量＋", "廃棄量－"
                    Dim food As New FoodProperty
                    OneFoodGet(IDtoNum(grid(0, grid.CurrentCell.RowIndex).Value), food)
                    Select Case skey
                        Case "廃棄量＋"
                            ' Inverse adjustments that treat food.Comp(0) as a percentage: with
                            ' 20, 80 becomes 100 here, and 100 becomes 80 in the next branch.
                            CalDisplay.Text = (CalDisplay.Text / (100 - food.Comp(0))) * 100
                        Case "廃棄量－"
                            CalDisplay.Text = CalDisplay.Text * ((100 - food.Comp(0)) / 100)
                    End Select
                    opcflag = True

                Case Else
            End Select

        Catch ex As Exception
            ' Any failure, such as CDbl on an empty display, clears the display and operator.
            ' Setting opcflag to False lets the next digit append to the empty display.
            CalDisplay.Text = ""
            Operatorlbl.Text = ""
            opcflag = False
        End Try
    End Sub

End Class
End Namespace
