' Deleting, inserting, copying and pasting foods; renaming, adding and deleting cards.
Public Class EditTests
    ''' <summary>
    ''' Opens a new menu window and types each number into the number column of its selected card,
    ''' starting at row 1 under the total row; Filled("01001", "01002") fills rows 1 and 2 and
    ''' returns that grid.
    ''' </summary>
    Private Shared Function Filled(ParamArray ids() As String) As DataGridView
        Dim g = Grid(NewWindow())
        UI(Sub()
               For i = 0 To ids.Length - 1
                   Type(g, 0, i + 1, ids(i))
               Next
           End Sub)
        Return g
    End Function

    <Fact>
    Public Sub DeleteAFoodAsksABlankRowGoesWithoutAskingAndInsertAddsABlankRow()
        Dim g = Filled("01001", "01002")
        ' Insert at row 1 puts a blank row there and moves 01001 down to row 2.
        UI(Sub()
               g.CurrentCell = g(1, 1)
               MainForm().FoodInsertToolStripMenuItem.PerformClick()
           End Sub)
        Assert.Equal("||| 01001", UI(Function() Row(g, 1) & " " & CStr(g(0, 2).Value)))
        ' This goes through UI, not UIDialog, and a question left open there would time out, so
        ' passing shows a blank row goes without asking.
        UI(Sub()
               g.CurrentCell = g(1, 1)
               MainForm().FoodDeleteToolStripMenuItem.PerformClick()
           End Sub)
        Dim said = UIDialog(Sub()
                                g.CurrentCell = g(1, 1)
                                MainForm().FoodDeleteToolStripMenuItem.PerformClick()
                            End Sub, Answer(DialogResult.OK))
        Assert.Equal("APPRON Ver.6.0|食材:【 こめ　生 】を削除します。" & vbLf, said)
        ' Row 0 now totals only 01002, 100.0 g and 101, and three rows remain: the total, 01002
        ' and a blank one.
        Assert.Equal("|【 合計 】|100.0|101 01002|こめ　ゆで|100.0|101 3", UI(Function() Row(g, 0) & " " & Row(g, 1) & " " & g.RowCount))
    End Sub

    <Fact>
    Public Sub DeleteSomeRemovesEveryRowBetweenTheSelectedOnes()
        Dim g = Filled("01001", "01002", "01004")
        ' Row 2 is selected before row 1, yet the message names the rows from top to bottom.
        Dim said = UIDialog(Sub()
                                g.ClearSelection()
                                g(1, 2).Selected = True
                                g(1, 1).Selected = True
                                MainForm().DeleteSomeToolStripMenuItem.PerformClick()
                            End Sub, Answer(DialogResult.OK))
        Assert.Equal("APPRON Ver.6.0|【 こめ　生 ～ こめ　ゆで 】を一括削除します。" & vbLf, said)
        ' Only the number, name and weight of the row now at 1 are compared, since the text after
        ' its last bar is cut off.
        Assert.Equal("01004|こめ　粉|100.0| 3", UI(Function() Row(g, 1).Remove(Row(g, 1).LastIndexOf("|"c) + 1) & " " & g.RowCount))
    End Sub

    <Fact>
    Public Sub CopyThenPastePutsTheNumbersAndWeightsAboveTheCursorAndSelectAllSelectsEveryCell()
        Dim g = Filled("01001", "01002")
        ' Both foods are copied with their weights of 100 and 50 and pasted at row 3, so the total
        ' becomes 100 + 50 + 100 + 50 = 300.0 g and 14 + 51 + 14 + 51 = 130.
        Dim shown = UI(Function()
                           Type(g, 2, 2, "50")
                           g.ClearSelection()
                           For Each r In {1, 2}
                               For c = 0 To 2
                                   g(c, r).Selected = True
                               Next
                           Next
                           MainForm().CopyToolStripMenuItem.PerformClick()
                           g.CurrentCell = g(0, 3)
                           MainForm().PasteToolStripMenuItem.PerformClick()
                           MainForm().SelectAllToolStripMenuItem.PerformClick()
                           Return Row(g, 3) & " " & Row(g, 4) & " " & Row(g, 0) & " " & (g.SelectedCells.Count = g.RowCount * g.ColumnCount)
                       End Function)
        Assert.Equal("01001|こめ　生|100.0|14 01002|こめ　ゆで|50.0|51 |【 合計 】|300.0|130 True", shown)
    End Sub

    <Fact>
    Public Sub RenameRefusesAnEmptyNameAddCardAddsAndDeleteNeverTakesTheLastCard()
        Dim child = NewWindow()
        Dim rename = Function(name As String) As Action(Of Form)
                         Return Sub(f)
                                    Dim dlg = CType(f, appron.namechange)
                                    dlg.MenuNameChangeTBox.Text = name
                                    dlg.OK_Button.PerformClick()
                                End Sub
                     End Function
        ' The rename dialog first gets an empty name and the refusal is dismissed; the same
        ' dialog, shown again, then takes 朝食. UIDialog can find it again because it skips only the
        ' dialog answered last.
        Dim said = UIDialog(Sub() MainForm().FoodNameToolStripMenuItem.PerformClick(), rename(""), Answer(DialogResult.OK), rename("朝食"))
        Assert.Contains("APPRON Ver.6.0|新しい献立名が設定されていません。", said)
        UI(Sub() MainForm().SheetAddToolStripMenuItem.PerformClick())
        ' A new window starts with five cards, so the added card is 献立06.
        Assert.Equal("朝食 献立02 献立03 献立04 献立05 献立06", UI(Function() String.Join(" ", child.MenuTab.TabPages.Cast(Of TabPage).Select(Function(p) p.Text))))
        UI(Sub()
               ' Five deletions leave one card, and since they run through UI, none of them asks.
               For i = 1 To 5
                   MainForm().SheetDeleteToolStripMenuItem.PerformClick()
               Next
           End Sub)
        said = UIDialog(Sub() MainForm().SheetDeleteToolStripMenuItem.PerformClick(), Answer(DialogResult.OK))
        Assert.Equal("APPRON Ver.6.0|すべての献立カードを削除できません。" & vbLf, said)
        Assert.Equal(1, UI(Function() child.MenuTab.TabCount))
    End Sub
End Class
