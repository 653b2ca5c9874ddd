' Opening and saving menu files.
Public Class FileTests
    ''' <summary>
    ''' The path lies under the temp folder and is named by a new GUID's 32 hex digits, so each call
    ''' gives a file that no other test uses; the file itself is not created here.
    ''' </summary>
    Friend Shared Function TempFile() As String
        Return IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".amn")
    End Function

    <Fact>
    Public Sub SaveAndSaveAsWriteV60LinesAndClosingUnsavedWorkAsks()
        Dim child = NewWindow(), g = Grid(child), path = TempFile(), path2 = TempFile()
        UI(Sub() Type(g, 0, 1, "01001"))
        ' Closing unsaved work asks for saving, with the window's title in the question, and
        ' Cancel must leave the window open.
        Dim asked = UIDialog(Sub() MainForm().FileCloseToolStripMenuItem.PerformClick(), Answer(DialogResult.Cancel))
        Assert.Equal("APPRON Ver.6.0|" & UI(Function() child.Text) & "を保存しますか?" & vbLf, asked)
        Assert.False(UI(Function() child.IsDisposed))

        UIDialog(Sub() MainForm().SaveToolStripMenuItem.PerformClick(), AnswerFile(path))
        Dim lines = IO.File.ReadAllLines(path)
        ' The header's flags must match exactly. A card line holds the name, the food count, then
        ' a number and weight for each food, and a card with no food is written with a count of 0.
        Assert.Equal("APPRONV60, 11101001010000000001011100100000000000010000001110001011" & New String("0"c, 117) & ", 5", lines(0))
        Assert.Equal({"献立01, 1, 01001, 100, ", "献立02, 0, "}, lines.Skip(1).Take(2))
        UIDialog(Sub() MainForm().SaveAsToolStripMenuItem.PerformClick(), AnswerFile(path2))
        Assert.Equal(path2, UI(Function() child.Text))
        ' Save As writes the same lines under the new name and retitles the window with the full
        ' path.
        Assert.Equal(lines, IO.File.ReadAllLines(path2))
        ' Saved work closes without asking.
        UI(Sub() MainForm().FileCloseToolStripMenuItem.PerformClick())
        Assert.True(UI(Function() child.IsDisposed))
    End Sub

    <Fact>
    Public Sub ASaveThatFailsSaysSoAndLeavesTheFileToTheNextSave()
        ' A pasted unknown number puts back the value of the cell edited last, here a food's name,
        ' into the new row's number and weight: a weight that cannot be saved.
        Dim child = NewWindow(), g = Grid(child), path = TempFile()
        UI(Sub()
               Type(g, 0, 1, "01001")
               Type(g, 1, 1, "こめこ")
               g.CurrentCell = g(0, 2)
               Clipboard.SetText("99999" & vbTab & vbTab & "100")
           End Sub)
        UIDialog(Sub() MainForm().PasteToolStripMenuItem.PerformClick(), Answer(DialogResult.OK))
        ' UIDialog returns a line for the file dialog first, so only the end of the text holds the
        ' failure message.
        Dim said = UIDialog(Sub() MainForm().SaveToolStripMenuItem.PerformClick(), AnswerFile(path), Answer(DialogResult.OK))
        Assert.EndsWith("APPRON Ver.6.0|献立ファイルを保存できませんでした。" & vbLf, said)
        ' What was written before the failure is in the file, and once the row has gone the same
        ' file takes the menu.
        Assert.StartsWith("APPRONV60, ", IO.File.ReadAllText(path))
        ' Deleting the pasted row asks; once it is gone, only 01004, the food typed as こめこ, is
        ' left to write.
        UIDialog(Sub()
                     g.CurrentCell = g(1, 2)
                     MainForm().FoodDeleteToolStripMenuItem.PerformClick()
                 End Sub, Answer(DialogResult.OK))
        ' The second save is answered the same way, and its card lines show that the file was
        ' rewritten with the remaining food.
        UIDialog(Sub() MainForm().SaveToolStripMenuItem.PerformClick(), AnswerFile(path), Answer(DialogResult.OK))
        Assert.Equal({"献立01, 1, 01004, 100, ", "献立02, 0, "}, IO.File.ReadAllLines(path).Skip(1).Take(2))
    End Sub

    <Fact>
    Public Sub OpenReadsV60FilesOlderFilesAfterTheWarningAndRefusesUnreadableOnes()
        Dim v60 = TempFile(), old = TempFile(), bad = TempFile()
        ' The first card line lists 3 foods as number and weight pairs; its middle pair, an empty
        ' number with weight 0, becomes the blank row 2.
        IO.File.WriteAllText(v60, "APPRONV60, 1110100101" & New String("0"c, 163) & ", 2" & vbCrLf & "朝食, 3, 01001, 50, , 0, 01002, 100, " & vbCrLf & "昼食, 0, " & vbCrLf)
        UIDialog(Sub() MainForm().OpenToolStripMenuItem.PerformClick(), AnswerFile(v60))
        Dim shown = UI(Function()
                           Dim child As appron.menufrm = MainForm().ActiveMdiChild, g As DataGridView = child.MenuTab.TabPages(0).Controls(0)
                           Return child.Text & " " & child.MenuTab.TabPages(1).Text & " " & String.Join(" ", Enumerable.Range(0, 4).Select(Function(r) Row(g, r)))
                       End Function)
        ' 01001 at 50 g gives 7 and 01002 at 100 g gives 101, so the total is 150.0 g and 108; the
        ' title is the file's full path and the second card is named 昼食.
        Assert.Equal(v60 & " 昼食 |【 合計 】|150.0|108 01001|こめ　生|50.0|7 ||| 01002|こめ　ゆで|100.0|101", shown)

        ' An older file warns, then its IDs go through trans.dat (0101 is food 1).
        IO.File.WriteAllText(old, "APPRON, , 1" & vbCrLf & "夕食, 1, 0101, 200, " & vbCrLf)
        Dim said = UIDialog(Sub() MainForm().OpenToolStripMenuItem.PerformClick(), AnswerFile(old), Answer(DialogResult.OK))
        Assert.Contains("このファイルはAPPRON Ver.6.0のファイルでではありません。", said)
        ' The single food lands in row 1 of the new window's first card, and 200 g of 01001 gives
        ' 28.
        Assert.Equal("01001|こめ　生|200.0|28", UI(Function() Row(CType(MainForm().ActiveMdiChild, appron.menufrm).MenuTab.TabPages(0).Controls(0), 1)))

        IO.File.WriteAllText(bad, "APPRON" & vbCrLf)
        ' Two dialogs come up and both are answered OK; only the last, the read failure, is
        ' checked.
        said = UIDialog(Sub() MainForm().OpenToolStripMenuItem.PerformClick(), AnswerFile(bad), Answer(DialogResult.OK), Answer(DialogResult.OK))
        Assert.EndsWith("APPRON Ver.6.0|献立ファイルを読み込めませんでした。" & vbLf, said)

        ' A V6.0 file that can't be read leaves the columns that new windows take as they were.
        Dim columns = Function(w As appron.menufrm) String.Join(",", CType(w.MenuTab.TabPages(0).Controls(0), DataGridView).Columns.Cast(Of DataGridViewColumn).Select(Function(col) col.Name))
        Dim before = UI(Function() columns(MainForm().ActiveMdiChild))
        IO.File.WriteAllText(bad, "APPRONV60, 111, x" & vbCrLf)
        ' This header raises no older-file warning, so one OK answers the failure message.
        said = UIDialog(Sub() MainForm().OpenToolStripMenuItem.PerformClick(), AnswerFile(bad), Answer(DialogResult.OK))
        Assert.EndsWith("APPRON Ver.6.0|献立ファイルを読み込めませんでした。" & vbLf, said)
        Dim window = NewWindow()
        ' A window opened after the failure still starts with five cards.
        Assert.Equal(5, UI(Function() window.MenuTab.TabCount))
        Assert.Equal(before, UI(Function() columns(window)))
    End Sub
End Class
