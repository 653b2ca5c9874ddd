' The results window (計算・印刷 - 計算, resultfrm): card and group totals, ticks, print, CSV, Excel, QR.
Public Class ResultTests
    Private Shared ReadOnly Out As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "results" & Guid.NewGuid().ToString("N"))).FullName

    ' A new menu window whose cards hold the given foods (number, weight, …), typed as the user does.
    Private Shared Sub Cards(ParamArray foods()() As String)
        Dim child = NewWindow()
        UI(Sub()
               For c = 0 To foods.Length - 1
                   child.MenuTab.SelectedIndex = c
                   Dim g As DataGridView = child.MenuTab.SelectedTab.Controls(0)
                   For i = 0 To foods(c).Length - 1
                       g.CurrentCell = g(If(i Mod 2 = 0, 0, 2), i \ 2 + 1)
                       g.CurrentCell.Value = foods(c)(i)
                   Next
               Next
               child.MenuTab.SelectedIndex = 0
           End Sub)
    End Sub

    ' Opens the results from the main menu, runs act there and answers, one by one, the dialogs that
    ' act opens over the results (skipping the one answered last, which may not have closed yet),
    ' then closes the results with 計算終了.
    Private Shared Sub Results(act As Action(Of appron.resultfrm), ParamArray answers() As Action(Of Form))
        Dim err As Exception = Nothing
        Dim pending = MainForm().BeginInvoke(Sub() MainForm().CalAllToolStripMenuItem.PerformClick())
        Dim r As appron.resultfrm = WaitFor(Function() UI(Function() Application.OpenForms.OfType(Of appron.resultfrm)().FirstOrDefault(Function(f) f.Visible)))
        r.BeginInvoke(Sub()
                          Try
                              act(r)
                          Catch ex As Exception
                              err = ex
                          End Try
                          r.PrintMenuFileCancel.PerformClick()
                      End Sub)
        Dim last As Form = r
        For Each reply In answers
            Dim dlg As Form = WaitFor(Function() UI(Function() Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso f IsNot r AndAlso f IsNot last)))
            last = dlg
            UI(Sub() reply(dlg))
        Next
        MainForm().EndInvoke(pending)
        If err IsNot Nothing Then Throw err
    End Sub

    ' The user's click on a card's check box.
    Private Shared Sub Tick(r As appron.resultfrm, row As Integer)
        r.TotaldGrid.CurrentCell = r.TotaldGrid(0, row)
        Raise(r.TotaldGrid, "OnCellMouseClick", New DataGridViewCellMouseEventArgs(0, row, 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)))
    End Sub

    ' A row's cells in the named columns.
    Private Shared Function Vals(r As appron.resultfrm, row As Integer, ParamArray names() As String) As String
        Return String.Join("|", names.Select(Function(n) CStr(r.TotaldGrid(n, row).Value)))
    End Function

    ' Saves through the dialog, answered with a new file in Out, and the message after it.
    Private Shared Function Export(name As String, saves As List(Of Action(Of Form))) As String
        Dim path = IO.Path.Combine(Out, name)
        saves.Add(AnswerFile(path))
        saves.Add(Answer(DialogResult.OK))
        Return path
    End Function

    ' Exports through the results' menu item by card, then by group (集計 - 群別集計, chosen twice:
    ' the second time changes nothing), and returns both files' lines.
    Private Shared Function ExportByCardAndByGroup(extension As String, item As Func(Of appron.resultfrm, ToolStripMenuItem)) As String()()
        Dim saves As New List(Of Action(Of Form))
        Dim byCard = Export("cards." & extension, saves), byGroup = Export("groups." & extension, saves)
        Results(Sub(r)
                    item(r).PerformClick()
                    r.PrintMenuCalcGroup.PerformClick()
                    r.PrintMenuCalcGroup.PerformClick()
                    item(r).PerformClick()
                End Sub, saves.ToArray())
        Return {IO.File.ReadAllLines(byCard), IO.File.ReadAllLines(byGroup)}
    End Function

    ' Lines at (index, beginning) pairs, each cut to the length of the beginning it is compared with.
    Private Shared Sub Heads(lines() As String, ParamArray want() As Object)
        Dim at = Enumerable.Range(0, want.Length \ 2)
        Assert.Equal(at.Select(Function(i) CStr(want(2 * i + 1))), at.Select(Function(i) Left(lines(want(2 * i)), Len(want(2 * i + 1)))))
    End Sub

    <Fact>
    Public Sub ResultsListEachCardAndRecountTheGrandTotalOnEveryTick()
        Cards({"01001", "150"}, {"05002", "50"})
        Dim seen As New List(Of String)
        Results(Sub(r)
                    Dim show = Sub() seen.Add(Vals(r, 0, "献立名", "重量") & " " & String.Join(" ", {1, 2}.Select(Function(i) r.TotaldGrid(0, i).Value & "|" & Vals(r, i, "食材数", "献立名", "重量"))))
                    seen.Add(r.TotaldGrid.RowCount & " " & Vals(r, 5, "食材数", "献立名", "重量"))
                    show()
                    Tick(r, 2) : show()
                    Tick(r, 1) : show()
                    Tick(r, 2) : show()
                End Sub)
        Assert.Equal({"6 0|献立05|", "【 総計 】|200.0 True|1|献立01|150.0 True|1|献立02|50.0", "【 総計 】|150.0 True|1|献立01|150.0 False|1|献立02|50.0",
                      "【 総計 】| False|1|献立01|150.0 False|1|献立02|50.0", "【 総計 】|50.0 False|1|献立01|150.0 True|1|献立02|50.0"}, seen)
    End Sub

    <Fact>
    Public Sub GroupTotalsShowTheEighteenGroupsAndGoBackToTheCards()
        Cards({"01001", "100", "05002", "100"})
        Dim seen As String = ""
        Results(Sub(r)
                    r.PrintMenuCalcGroup.PerformClick()
                    seen = r.TotaldGrid.RowCount & " " & String.Join(" ", {0, 1, 2, 5, 18}.Select(Function(i) Vals(r, i, "群番号", "食品群名", "重量"))) & " " & r.PrintMenuFileQR.Enabled
                    r.PrintMenuCalcNormal.PerformClick()
                    seen &= " " & r.TotaldGrid.RowCount & " " & Vals(r, 1, "食材数", "献立名", "重量") & " " & r.PrintMenuFileQR.Enabled
                End Sub)
        Assert.Equal("19 |【 総計 】|200.0 1|穀類|100.0 2|いも及びでん粉類| 5|種実類|100.0 18|調理加工食品類| False 6 2|献立01|200.0 True", seen)
    End Sub

    <Fact>
    Public Sub PreviewAndPrintInBothModesGiveTheSamePagesAndThePrinterWritesThem()
        Cards({"01001", "150"})
        Dim pdfs = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Dim before = IO.Directory.GetFiles(IO.Directory.CreateDirectory(pdfs).FullName)
        Dim pages As New List(Of Integer), n = 0, shown = 0
        ' The preview draws its pages once shown; it is closed when they are done.
        Dim preview As Action(Of Form) = Sub(f)
                                             shown += 1
                                             Dim until = Now.AddSeconds(30)
                                             Do Until pages.Count = 2 * shown - 1 OrElse Now > until
                                                 Application.DoEvents()
                                             Loop
                                             f.Close()
                                         End Sub
        Dim print As Action(Of Form) = Sub(f) f.AcceptButton.PerformClick()
        Dim count As Drawing.Printing.PrintPageEventHandler = Sub(s, e) n += 1
        Dim ended As Drawing.Printing.PrintEventHandler = Sub(s, e)
                                                      pages.Add(n)
                                                      n = 0
                                                  End Sub
        Results(Sub(r)
                    AddHandler r.PrintDocs.PrintPage, count
                    AddHandler r.PrintDocs.EndPrint, ended
                    r.PrintMenuPrintPreview.PerformClick()
                    r.PrintMenuPrintPrint.PerformClick()
                End Sub, preview, print)
        Results(Sub(r)
                    r.PrintMenuCalcGroup.PerformClick()
                    r.PrintMenuPrintPreview.PerformClick()
                    r.PrintMenuPrintPrint.PerformClick()
                    RemoveHandler r.PrintDocs.PrintPage, count
                    RemoveHandler r.PrintDocs.EndPrint, ended
                End Sub, preview, print)
        Assert.Equal(4, pages.Count)
        Assert.True(pages(0) = pages(1) AndAlso pages(2) = pages(3) AndAlso pages(2) > pages(0), String.Join(",", pages))
        ' cups-pdf writes each job as a PDF under ~/PDF: one with the card pages, one with the group pages.
        WaitFor(Function()
                    Dim made = IO.Directory.GetFiles(pdfs).Except(before).Select(Function(f) Text.RegularExpressions.Regex.Matches(IO.File.ReadAllText(f, Text.Encoding.GetEncoding(28591)), "/Type\s*/Page\b").Count)
                    Return made.Contains(pages(0)) AndAlso made.Contains(pages(2))
                End Function)
    End Sub

    <Fact>
    Public Sub PageSetupIsWhatTheResultsPrintWithAndIsKept()
        Keep({"PrintSetLandScape", "PrintSetTop", "PrintSetBottom", "PrintSetLeft", "PrintSetRight"},
             Sub()
                 Dim shown = ""
                 UIDialog(Sub() MainForm().OptionPrintToolStripMenuItem.PerformClick(),
                          Sub(f)
                              CType(f.Controls.Find("radio_landscape", True)(0), RadioButton).Checked = True
                              f.Controls.Find("textbox_left", True)(0).Text = "20"   ' mm
                              CType(f.Controls.Find("button_ok", True)(0), Button).PerformClick()
                          End Sub)
                 ' The next run's page setup shows what was kept, before the results have been opened.
                 Restart()
                 UIDialog(Sub() MainForm().OptionPrintToolStripMenuItem.PerformClick(),
                          Sub(f)
                              shown = CType(f.Controls.Find("radio_landscape", True)(0), RadioButton).Checked & " " & f.Controls.Find("textbox_left", True)(0).Text
                              CType(f.Controls.Find("button_ok", True)(0), Button).PerformClick()
                          End Sub)
                 Cards({"01001", "150"})
                 Dim seen = ""
                 Results(Sub(r) seen = r.PrintDocs.DefaultPageSettings.Landscape & " " & r.PrintDocs.DefaultPageSettings.Margins.Left)
                 Dim key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("software\APPRONV60")
                 Assert.Equal("True 20 True 78 True 78", shown & " " & seen & " " & key.GetValue("PrintSetLandScape") & " " & key.GetValue("PrintSetLeft"))
             End Sub)
    End Sub

    <Fact>
    Public Sub CsvExportWritesCardsOrGroupsAndTheGrandTotal()
        Cards({"01001", "1500"})
        Dim files = ExportByCardAndByGroup("csv", Function(r) r.PrintMenuFileCSV)
        ' Values of 1,000 and more are written without their separator.
        Heads(files(0), 0, "献立01", 2, "食品番号,食品名,重量,", 4, "01001,こめ　生,1500.0,", 6, ",【 合計 】,1500.0,", 9, "献立02", 42, ",【 総計 】,1500.0,")
        Heads(files(1), 0, "1: 穀類", 4, "01001,こめ　生,1500.0,", 6, ",小計,1500.0,", 9, "2: いも及びでん粉類", 14, ",小計,,", 146, ",【 総計 】,1500.0,")
    End Sub

    <Fact>
    Public Sub ExcelExportWritesFoodFormulasSubtotalsAndTheGrandTotal()
        Cards({"01001", "150"}, {"05002", "50"})
        Dim files = ExportByCardAndByGroup("xlsx", Function(r) r.PrintMenuFileExcel)
        ' The Excel stand-in writes each cell as given, formulas too, a line a row, tabs between.
        Heads(files(0).Select(Function(l) l.Replace(vbTab, "|")).ToArray(), 0, "献立01|", 1, "食品番号|食品名|重量|", 2, "||g|kcal|", 3, "01001|こめ　生|150.0|=RC[-1]*14/100|",
              4, "|(小計)|=sum(R[-1]C:R[-1]C)|", 6, "献立02|", 27, "|《総計》|= +C5+C11+C16+C21+C26|")
        Heads(files(1).Select(Function(l) l.Replace(vbTab, "|")).ToArray(), 0, "1|穀類|", 3, "01001|こめ　生|150.0|", 4, "|(小計)|=sum(R[-1]C:R[-1]C)|",
              6, "2|いも及びでん粉類|", 9, "|(小計)|0|", 24, "05002|", 92, "|《総計》|= +C5+C10+C15+C20+C26+C31")
    End Sub

    <Fact>
    Public Sub QrExportEncodesQrTxtTheTitleAndTheFifteenSums()
        ' 01006 has no value for iron (鉄): it adds nothing to that sum.
        Cards({"01001", "100", "05002", "100", "01006", "100"})
        Dim saves As New List(Of Action(Of Form)), totals As New Dictionary(Of String, String)
        Dim jpg = Export("menu.jpg", saves)
        Results(Sub(r)
                    For Each c As DataGridViewColumn In r.TotaldGrid.Columns
                        totals(c.Name) = CStr(r.TotaldGrid(c.Index, 0).Value)
                    Next
                    r.PrintMenuFileQR.PerformClick()
                End Sub, saves.ToArray())
        Dim zbar = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("zbarimg", "-q --raw " & jpg) With {.UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = Text.Encoding.UTF8})
        Dim qr = zbar.StandardOutput.ReadToEnd().TrimEnd()
        ' QR.txt's lines (first field), then V60/, the title (the default file name) and the sums.
        Dim head = IO.File.ReadAllLines(appron.FoodDataDir & "QR.txt").Select(Function(l) l.Split(","c)(0)).ToArray()
        Assert.StartsWith(String.Join(vbCrLf, head) & vbCrLf & "V60/new_menu/", qr)
        ' The sums are those that the results show, for the components on screen (QR.txt's 3rd line names them).
        Dim sums = qr.Substring(qr.LastIndexOf("V60/")).Split("/"c).Skip(2).ToArray()
        Dim names = head(2).Split("/"c), onScreen = Enumerable.Range(0, 15).Where(Function(i) totals.ContainsKey(names(i))).ToArray()
        Assert.Equal(15, sums.Length)
        Assert.Equal(onScreen.Select(Function(i) totals(names(i))), onScreen.Select(Function(i) sums(i)))
    End Sub

    <Fact>
    Public Sub TotalsStayBlankWhereNoCountedFoodHasAValue()
        ' 01006 has no value for iron (鉄); 01001 has.
        Cards({"01006", "100"}, {"01001", "100"})
        Dim seen As New List(Of String)
        Results(Sub(r)
                    seen.Add(Vals(r, 0, "鉄", "重量") & " " & Vals(r, 1, "鉄", "重量") & " " & Vals(r, 2, "鉄"))
                    Tick(r, 2)
                    seen.Add(Vals(r, 0, "鉄", "重量"))
                    r.PrintMenuCalcGroup.PerformClick()
                    seen.Add(Vals(r, 0, "鉄", "重量") & " " & Vals(r, 1, "鉄", "重量") & " " & Vals(r, 2, "鉄", "重量"))
                End Sub)
        Assert.Equal({"1.8|200.0 |100.0 1.8", "|100.0", "|100.0 |100.0 |"}, seen)
    End Sub

    <Fact>
    Public Sub GroupTotalsGoByTheFirstTwoDigitsOfTheFoodNumberOfCountedCards()
        Cards({"10001", "100", "18001", "100"}, {"10002", "50"}, {"01001", "100"})
        Dim seen As String = ""
        Results(Sub(r)
                    Tick(r, 3)
                    r.PrintMenuCalcGroup.PerformClick()
                    seen = String.Join(" ", {0, 1, 10, 18}.Select(Function(i) Vals(r, i, "群番号", "重量")))
                End Sub)
        Assert.Equal("|250.0 1| 10|150.0 18|100.0", seen)
    End Sub
End Class
