Imports Microsoft.Win32

' Display settings, page setup, the toolbar, the window commands, help, About, and what the registry keeps.
Public Class WindowTests
    ''' <summary>
    ''' Registry path under HKEY_CURRENT_USER from which these tests read dispflag, index_x, index_y
    ''' and mdiform_s.
    ''' </summary>
    Private Const Key As String = "software\APPRONV60"

    <Fact>
    Public Sub DisplaySettingsChangeColumnsOnEveryCardAndDefaultStoresTheFlags()
        Dim child = NewWindow(), g = Grid(child)
        ' Entering food number 01001 puts a value into the grid, so the component column added
        ' below has a number to show (59 in the assertion).
        UI(Sub() Type(g, 0, 1, "01001"))
        ' Saves the in-memory display flags so the Finally block can put them back, whatever the
        ' assertions do.
        Dim flags = UI(Function() appron.tmp_dflag)
        Keep({"dispflag"},
             Sub()
                 Try
                     ' エネルギー (item 0) goes, 熱量 (item 1) comes.
                     UIDialog(Sub() MainForm().OptionDisplayToolStripMenuItem.PerformClick(),
                              Sub(f)
                                  Dim d = CType(f, appron.dispset)
                                  d.ComponentsCheckedListBox.SetItemChecked(0, False)
                                  d.ComponentsCheckedListBox.SetItemChecked(1, True)
                                  ' OK applies the new choice to every card, which is why the
                                  ' assertion reads column 3 on each tab page, not just the first.
                                  d.OK_Button.PerformClick()
                              End Sub)
                     ' The new column starts empty: the blank last row adds nothing to row 0.
                     Assert.Equal("熱量 熱量 熱量 熱量 熱量 59 False 59|", UI(Function() String.Join(" ", child.MenuTab.TabPages.Cast(Of TabPage).Select(Function(p) CType(p.Controls(0), DataGridView).Columns(3).Name)) & " " & CStr(g(3, 1).Value) & " " & g.Columns.Contains("エネルギー") & " " & CStr(g(3, 0).Value) & "|" & CStr(g(3, g.RowCount - 1).Value)))
                     UIDialog(Sub() MainForm().OptionDisplayToolStripMenuItem.PerformClick(), Sub(f) CType(f, appron.dispset).SetDefaultButton.PerformClick())
                     ' Only the first six flag characters are compared, so components further down
                     ' the list may hold any value.
                     Assert.Equal("111001", Left(CStr(Registry.CurrentUser.OpenSubKey(Key).GetValue("dispflag")), 6))
                 Finally
                     ' Restores only the flags held in memory, so tests that run later see the
                     ' earlier column set.
                     UI(Sub() appron.tmp_dflag = flags)
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub ToolbarTogglesAndStaysAsLeftAfterARestartAndAboutShowsTheSplashWithOK()
        ' Reads the menu item's check state and the toolbar's visibility as one string, such as
        ' "Checked True".
        Dim bar = Function() MainForm().ToolBarToolStripMenuItem.CheckState.ToString() & " " & MainForm().ToolStrip.Visible
        Keep({"ToolBar"},
             Sub()
                 ' The first click hides the toolbar, so off holds "Unchecked False".
                 Dim off = UI(Function()
                                  MainForm().ToolBarToolStripMenuItem.PerformClick()
                                  Return bar()
                              End Function)
                 ' Quitting stores the toolbar's state; the next start shows it so.
                 Restart()
                 ' The expected text joins three readings: after the first click, after the
                 ' restart (still off), and after one more click (shown again).
                 Assert.Equal("Unchecked False Unchecked False Checked True", off & " " & UI(Function()
                                                                                           Dim after = bar()
                                                                                           MainForm().ToolBarToolStripMenuItem.PerformClick()
                                                                                           Return after & " " & bar()
                                                                                       End Function))
             End Sub)
        Dim about = UIDialog(Sub() MainForm().AboutToolStripMenuItem.PerformClick(),
                             Sub(f)
                                 ' The splash form here must offer a visible OK button, because
                                 ' pressing it is how the test closes the form.
                                 Assert.True(CType(f, appron.splashfrm).splashOKButton.Visible)
                                 CType(f, appron.splashfrm).splashOKButton.PerformClick()
                             End Sub)
        Assert.Equal("|" & vbLf, about)
    End Sub

    <Fact>
    Public Sub HelpRunsTheHelpViewerOnTheHelpFile()
        ' Builds a uniquely named shell script in the temp folder; the matching .seen file will
        ' hold the arguments the script is run with.
        Dim viewer = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N")), seen = viewer & ".seen"
        ' The script writes all its arguments to the .seen file, so the test can read which file
        ' the help command opened.
        IO.File.WriteAllText(viewer, "#!/bin/sh" & vbLf & "echo ""$@"" > " & seen & vbLf)
        ' The script needs the execute bit before it can be launched, and WaitForExit makes sure
        ' the bit is set before the click.
        Process.Start("chmod", "+x " & viewer).WaitForExit()
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", viewer)
        UI(Sub() MainForm().ContentsToolStripMenuItem.PerformClick())
        ' The lambda returns Nothing until the .seen file exists, and only the end of the recorded
        ' arguments must name the .chm file.
        Assert.EndsWith("APPRON.chm", WaitFor(Function() If(IO.File.Exists(seen), IO.File.ReadAllText(seen).Trim(), Nothing)))
    End Sub

    <Fact>
    Public Sub CloseAllAndTileActOnEveryWindowAndTheRegistryKeepsWindowPlaces()
        ' The index window keeps its place; the last window to close keeps its state.
        UI(Sub()
               MainForm().FoodSelectToolStripMenuItem.PerformClick()
               Dim index = OpenForm(Of appron.indexfrm)()
               ' Moving the index window to (12, 34) before cancelling gives the index_x and
               ' index_y values checked below.
               index.Location = New Drawing.Point(12, 34)
               index.IndexCancelButton.PerformClick()
               For Each c As appron.menufrm In MainForm().MdiChildren
                   c.MenuTab.Tag = 0
                   ' Normal is 0 in FormWindowState, so whichever window closes last leaves
                   ' mdiform_s at 0.
                   c.WindowState = FormWindowState.Normal
               Next
               MainForm().CloseAllToolStripMenuItem.PerformClick()
           End Sub)
        ' After Close All, the child counter is 0 and no child window is still visible.
        Assert.Equal("0 0", UI(Function() appron.m_ChildFormNumber & " " & MainForm().MdiChildren.Count(Function(c) c.Visible)))
        Dim k = Registry.CurrentUser.OpenSubKey(Key)
        Assert.Equal("12 34 0", k.GetValue("index_x") & " " & k.GetValue("index_y") & " " & k.GetValue("mdiform_s"))
        NewWindow()
        ' Two windows give Tile Vertical something to place side by side.
        NewWindow()
        Assert.Equal(2, UI(Function()
                               MainForm().TileVerticalToolStripMenuItem.PerformClick()
                               ' Vertical tiling sets the children next to each other, so the two
                               ' windows must have two distinct Left values.
                               Return MainForm().MdiChildren.Select(Function(c) c.Left).Distinct().Count()
                           End Function))
    End Sub
End Class
