Imports Microsoft.Win32

' Display settings, page setup, the toolbar, the window commands, help, About, and what the registry keeps.
Public Class WindowTests
    Private Const Key As String = "software\APPRONV60"

    Private Shared Function Find(Of T As Control)(root As Control, match As Func(Of T, Boolean)) As T
        For Each c As Control In root.Controls
            If TypeOf c Is T AndAlso match(CType(c, T)) Then Return CType(c, T)
            Dim inner = Find(c, match)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub DisplaySettingsChangeColumnsOnEveryCardAndDefaultStoresTheFlags()
        Dim child = NewWindow(), g = Grid(child)
        UI(Sub() Type(g, 0, 1, "01001"))
        Dim flags = UI(Function() appron.tmp_dflag), stored = Registry.CurrentUser.CreateSubKey(Key).GetValue("dispflag")
        Try
            ' エネルギー (item 0) goes, 熱量 (item 1) comes.
            UIDialog(Sub() MainForm().OptionDisplayToolStripMenuItem.PerformClick(),
                     Sub(f)
                         Dim d = CType(f, appron.dispset)
                         d.ComponentsCheckedListBox.SetItemChecked(0, False)
                         d.ComponentsCheckedListBox.SetItemChecked(1, True)
                         d.OK_Button.PerformClick()
                     End Sub)
            Assert.Equal("熱量 熱量 熱量 熱量 熱量 59 False", UI(Function() String.Join(" ", child.MenuTab.TabPages.Cast(Of TabPage).Select(Function(p) CType(p.Controls(0), DataGridView).Columns(3).Name)) & " " & CStr(g(3, 1).Value) & " " & g.Columns.Contains("エネルギー")))
            UIDialog(Sub() MainForm().OptionDisplayToolStripMenuItem.PerformClick(), Sub(f) CType(f, appron.dispset).SetDefaultButton.PerformClick())
            Assert.Equal("111001", Left(CStr(Registry.CurrentUser.OpenSubKey(Key).GetValue("dispflag")), 6))
        Finally
            UI(Sub() appron.tmp_dflag = flags)
            If stored Is Nothing Then Registry.CurrentUser.OpenSubKey(Key, True).DeleteValue("dispflag", False) Else Registry.CurrentUser.OpenSubKey(Key, True).SetValue("dispflag", stored)
        End Try
    End Sub

    <Fact>
    Public Sub PageSetupSetsThePrintDocumentAndToolbarTogglesAndAboutShowsTheSplashWithOK()
        UIDialog(Sub() MainForm().OptionPrintToolStripMenuItem.PerformClick(),
                 Sub(f)
                     Find(Of RadioButton)(f, Function(r) r.Name = "radio_landscape").Checked = True
                     Find(Of Button)(f, Function(b) b.Name = "button_ok").PerformClick()
                 End Sub)
        Assert.True(UI(Function() MainForm().PageSetupDlg.Document.DefaultPageSettings.Landscape))
        Assert.Equal("Unchecked False Checked True", UI(Function()
                                                            MainForm().ToolBarToolStripMenuItem.PerformClick()
                                                            Dim off = MainForm().ToolBarToolStripMenuItem.CheckState.ToString() & " " & MainForm().ToolStrip.Visible
                                                            MainForm().ToolBarToolStripMenuItem.PerformClick()
                                                            Return off & " " & MainForm().ToolBarToolStripMenuItem.CheckState.ToString() & " " & MainForm().ToolStrip.Visible
                                                        End Function))
        Dim about = UIDialog(Sub() MainForm().AboutToolStripMenuItem.PerformClick(),
                             Sub(f)
                                 Assert.True(CType(f, appron.splashfrm).splashOKButton.Visible)
                                 CType(f, appron.splashfrm).splashOKButton.PerformClick()
                             End Sub)
        Assert.Equal("|" & vbLf, about)
    End Sub

    <Fact>
    Public Sub HelpRunsTheHelpViewerOnTheHelpFile()
        Dim viewer = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N")), seen = viewer & ".seen"
        IO.File.WriteAllText(viewer, "#!/bin/sh" & vbLf & "echo ""$@"" > " & seen & vbLf)
        Process.Start("chmod", "+x " & viewer).WaitForExit()
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", viewer)
        UI(Sub() MainForm().ContentsToolStripMenuItem.PerformClick())
        Assert.EndsWith("APPRON.chm", WaitFor(Function() If(IO.File.Exists(seen), IO.File.ReadAllText(seen).Trim(), Nothing)))
    End Sub

    <Fact>
    Public Sub CloseAllAndTileActOnEveryWindowAndTheRegistryKeepsWindowPlaces()
        ' The index window keeps its place; the last window to close keeps its state.
        UI(Sub()
               MainForm().FoodSelectToolStripMenuItem.PerformClick()
               Dim index = OpenForm(Of appron.indexfrm)()
               index.Location = New Drawing.Point(12, 34)
               index.IndexCancelButton.PerformClick()
               For Each c As appron.menufrm In MainForm().MdiChildren
                   c.MenuTab.Tag = 0
                   c.WindowState = FormWindowState.Normal
               Next
               MainForm().CloseAllToolStripMenuItem.PerformClick()
           End Sub)
        Assert.Equal("0 0", UI(Function() appron.m_ChildFormNumber & " " & MainForm().MdiChildren.Count(Function(c) c.Visible)))
        Dim k = Registry.CurrentUser.OpenSubKey(Key)
        Assert.Equal("12 34 0", k.GetValue("index_x") & " " & k.GetValue("index_y") & " " & k.GetValue("mdiform_s"))
        NewWindow()
        NewWindow()
        Assert.Equal(2, UI(Function()
                               MainForm().TileVerticalToolStripMenuItem.PerformClick()
                               Return MainForm().MdiChildren.Select(Function(c) c.Left).Distinct().Count()
                           End Function))
    End Sub
End Class
