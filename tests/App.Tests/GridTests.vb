' The jobs in a card's grid: a food by number, by name and a weight; the food index and list; the
' calculator on a weight.
Public Class GridTests
    <Fact>
    Public Sub FoodByNumberThenWeightRecomputesRowTotalAndStatus()
        Dim child = NewWindow(), g = Grid(child)
        Dim shown = UI(Function()
                           Type(g, 0, 1, "01001")
                           Type(g, 2, 1, "150")
                           Return Row(g, 1) & " " & Row(g, 0) & " " & g.RowCount & " " & child.Statuslbl02.Text & " " & child.Statuslbl03.Text
                       End Function)
        Assert.Equal("01001|こめ　生|150.0|21 |【 合計 】|150.0|21 3 150.0 1", shown)
    End Sub

    <Fact>
    Public Sub UnknownNumberOrNameGivesItsMessageAndPutsTheOldValueBack()
        Dim g = Grid(NewWindow())
        UI(Sub() Type(g, 0, 1, "01002"))
        Dim said = UIDialog(Sub() Type(g, 0, 1, "99999"), Answer(DialogResult.OK)) &
                   UIDialog(Sub() Type(g, 1, 1, "そんなたべもの"), Answer(DialogResult.OK))
        Assert.Equal("APPRON Ver.6.0|指定した食品番号は存在しません。" & vbLf & "APPRON Ver.6.0|指定した食品は登録されていません。" & vbLf, said)
        Assert.Equal("01002|こめ　ゆで|100.0|101", UI(Function() Row(g, 1)))
    End Sub

    <Fact>
    Public Sub NameOfOneFoodFillsTheRowAndASharedNameAsksWhichFood()
        Dim g = Grid(NewWindow())
        UI(Sub() Type(g, 1, 1, "こめこ"))
        ' こめ is shared by foods 1 and 2: the chooser lists both; the second is picked.
        Dim chooser = Sub(f As Form)
                          Dim list As ListBox = CType(f, appron.posfoodlistfrm).FoodListBox
                          Assert.Equal("こめ　生,こめ　ゆで", String.Join(",", list.Items.Cast(Of String)))
                          list.SelectedIndex = 1
                          Raise(list, "OnDoubleClick", EventArgs.Empty)
                      End Sub
        UIDialog(Sub() Type(g, 1, 2, "こめ"), chooser)
        ' Once the chooser has gone, the program takes input again.
        Dim enabled = UI(Function() MainForm().Enabled)
        ' Escape in the chooser keeps the old value.
        UIDialog(Sub() Type(g, 1, 3, "こめ"), Sub(f) Raise(CType(f, appron.posfoodlistfrm).FoodListBox, "OnKeyDown", New KeyEventArgs(Keys.Escape)))
        Assert.Equal("01004|こめ　粉|100.0| 01002|こめ　ゆで|100.0|101 ||| True True", UI(Function() Row(g, 1).Remove(Row(g, 1).LastIndexOf("|"c) + 1) & " " & Row(g, 2) & " " & Row(g, 3) & " " & enabled & " " & MainForm().Enabled))
    End Sub

    <Fact>
    Public Sub FoodIndexThenFoodListPickWritesTheFoodIntoTheRow()
        Dim g = Grid(NewWindow())
        Dim shown = UI(Function()
                           g.CurrentCell = g(1, 1)
                           MainForm().FoodSelectToolStripMenuItem.PerformClick()
                           Dim index = OpenForm(Of appron.indexfrm)()
                           index.IndexListBox.SelectedIndex = 1
                           index.IndexOKButton.PerformClick()
                           Dim list = OpenForm(Of appron.foodlistfrm)()
                           list.FoodListBox.SelectedIndex = 2
                           list.FoodOKButton.PerformClick()
                           Return list.Text & " " & Row(g, 1)
                       End Function)
        Assert.Equal("食品名一覧: いも及びでん粉類 02003|さつまいも　蒸し|100.0|200", shown)
    End Sub

    <Fact>
    Public Sub CalculatorOnAWeightComputesAndWritesTheWeightBack()
        Dim g = Grid(NewWindow())
        UI(Sub()
               Type(g, 0, 1, "01007")
               ' The user's click on the current weight cell opens its editor under Mono.
               g.CurrentCell = g(2, 1)
               g.BeginEdit(True)
           End Sub)
        ' 100 × 2 = 200; less the refuse (35 %) gives 130; OK writes 130, the row recomputes and
        ' keeps it once the cell is left.
        Dim keys = Sub(f As Form)
                       Dim calc = CType(f, appron.calculator)
                       For Each b In {calc.Button_M, calc.Button_2, calc.Equal_Button, calc.SubRefuseButton, calc.Enter_Button}
                           b.PerformClick()
                       Next
                   End Sub
        UIDialog(Sub() Raise(g, "OnCellMouseDown", New DataGridViewCellMouseEventArgs(2, 1, 1, 1, New MouseEventArgs(MouseButtons.Right, 1, 1, 1, 0))), keys)
        Assert.Equal("01007|こめ　国産　生|130.0|343", UI(Function()
                                                        g.CurrentCell = g(1, 1)
                                                        Return Row(g, 1)
                                                    End Function))
    End Sub
End Class
