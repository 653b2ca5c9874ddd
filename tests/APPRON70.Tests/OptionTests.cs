/*
 * Toggles the display settings and the toolbar, starts help, opens About, checks MsgBox's owner
 * and library, and quits to see settings read back on the next run. Toggle and Bar return strings
 * that the tests join into one expected value. Keep puts back the registry values that quitting
 * writes.
 */
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using APPRON70;
using Xunit;
using static AppRunner;

// Jobs 7, 10 and 11: display settings, toolbar, help and About; MsgBox; what the registry keeps
// for the next run (placements, toolbar, page setup).
public class OptionTests
{
    // 表示設定: list item i is column i + 4; OK sets the columns of every card.
    private static string Toggle() => UIDialog(() => Click("ToolStripMenuItem_OptionDisplay"), f =>
    {
        CheckedListBox list = Field<CheckedListBox>(f, "checkedListBox_DispSet");
        // Flipping the first two items gives column 4 shown and column 5 hidden on all five cards
        // after the first Toggle, and the reverse after the second. disp_flag's characters 3 to 6
        // change with them.
        for (int i = 0; i < 2; i++) list.SetItemChecked(i, !list.GetItemChecked(i));
        Field<Button>(f, "button_OK_DispSet").PerformClick();
    }) + UI(() => string.Concat(Parameters.tabC.TabPages.Cast<TabPage>().Select(p => ((DataGridView)p.Controls[0]).Columns[4].Visible + "" + ((DataGridView)p.Controls[0]).Columns[5].Visible + " "))
        + Parameters.disp_flag.Substring(3, 4) + Main().Enabled);

    /// <summary>
    /// The toolbar's visibility and the menu item's check are expected to agree: FalseFalse after
    /// the first click and TrueTrue after the second.
    /// </summary>
    private static string Bar() => Parameters.tsC.Visible + "" + Field<ToolStripMenuItem>(Main(), "ToolStripMenuItem_ToolBar").Checked;

    [Fact]
    public void DisplaySettingsToolbarHelpAndAbout()
    {
        Fresh();
        string shown = Toggle() + " " + Toggle() + " ";
        shown += UI(() =>
        {
            Click("ToolStripMenuItem_ToolBar");
            string s = Bar();
            Click("ToolStripMenuItem_ToolBar");
            return s + Bar();
        });
        // MONO_HELP_VIEWER is set to xchm only when unset, so help starts a viewer whose command
        // line holds APPRON.chm for Child to find.
        if (System.Environment.GetEnvironmentVariable("MONO_HELP_VIEWER") == null) System.Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", "xchm");
        UI(() => Click("ToolStripMenuItem_DispHelp"));
        (int viewer, string[] args) = Child("APPRON.chm");
        System.Diagnostics.Process.GetProcessById(viewer).Kill();
        UIDialog(() => Click("ToolStripMenuItem_About"), f =>
        {
            // Only the labels starting with APPRON or Version are kept, joined by /.
            shown += " " + string.Join("/", f.Controls.OfType<Label>().Select(l => l.Text).Where(t => t.StartsWith("APPRON") || t.StartsWith("Version")));
            f.Controls.OfType<Button>().Single().PerformClick();
        });
        string t5 = string.Concat(Enumerable.Repeat("TrueFalse ", 5)), f5 = string.Concat(Enumerable.Repeat("FalseTrue ", 5));
        Assert.Equal("表示成分選択|\n" + t5 + "0100True 表示成分選択|\n" + f5 + "0010True FalseFalseTrueTrue Version 7.0/APPRON " + Parameters.FileDir + "APPRON.chm True", shown + " " + args[1] + " " + UI(() => Main().Enabled));
    }

    [Fact]
    public void MessageBoxesGoThroughMsgBoxOnTheWinApiStandIn()
    {
        Fresh();
        Form owner = null;
        // The owner is read before the answer, so the assertion can check that the box belongs to
        // Main().
        string said = UIDialog(() => { Type(Grid(), 0, 1, "01001"); Click("ToolStripMenuItem_DeleteFood"); }, f => { owner = f.Owner; Answer(DialogResult.Cancel)(f); });
        // MsgBox's hook calls reach the stand-in through appron.exe.config's dllmap.
        Assert.Equal("食材の削除|【こめ　生】 を削除します。\nTrueTrue", said + (owner == Main()) + File.ReadAllText("/proc/self/maps").Contains("libwinapi.so"));
    }

    [Fact]
    public void PlacementToolbarAndPageSetupAreKeptForTheNextRun()
    {
        Keep(Settings, () =>
        {
            Fresh();
            UIDialog(() => Click("ToolStripMenuItem_OptionPrint"), f =>
            {
                ((RadioButton)f.Controls.Find("radio_portrait", true)[0]).Checked = true;
                // PrintDocument margins are in hundredths of an inch, so 20 mm is expected to read
                // back as Left=78.
                f.Controls.Find("textbox_left", true)[0].Text = "20";   // mm
                ((Button)f.Controls.Find("button_ok", true)[0]).PerformClick();
            });
            UI(() =>
            {
                Main().Bounds = new Rectangle(60, 70, 700, 500);
                Click("ToolStripMenuItem_ToolBar");
                // Quitting ends Program.Main. The next UI call's Main() sees the disposed form and
                // starts a new run that reads the registry.
                Click("ToolStripMenuItem_Quit");
            });
            // The next run (Program.Main again) reads them back; a second instance sits 20 px off.
            string next = UI(() => Main().Bounds + " " + Parameters.process_flag + Bar() + Parameters.printdoc.DefaultPageSettings.Landscape + " " + Parameters.printdoc.DefaultPageSettings.Margins);
            UI(() => Click("ToolStripMenuItem_Quit"));
            int off = next.Contains("} True") ? 20 : 0;
            // The toolbar hidden before quitting is expected to stay hidden (FalseFalse), and
            // Landscape to be False after the portrait choice.
            Assert.Equal(new Rectangle(60 + off, 70 + off, 700, 500) + " " + (off > 0) + "FalseFalseFalse [Margins Left=78 Right=59 Top=59 Bottom=59]", next);
        });
    }
}
