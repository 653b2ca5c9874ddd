/*
 * Drives the file menu items against a menu file in the temp folder. The tests answer the save
 * prompts and Mono's file dialogs, then check the window caption, each card's numbers and weights,
 * the status bar and the file's Shift_JIS lines. The menu file is deleted again at the end of a
 * test. The NewFile test finds the child process through /proc and compares it with the registry
 * values, which Keep puts back afterwards.
 */
using System;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using APPRON70;
using Microsoft.Win32;
using Xunit;
using static AppRunner;

// Job 5 and the menu file's rules: new, open, close, save, save as and quit with their prompts;
// another version's file and an unreadable one.
public class FileTests
{
    private static readonly Encoding Sjis = Encoding.GetEncoding("Shift_JIS");
    private static readonly string Menu = Path.GetTempPath() + "appron70-test.amn";

    /// <summary>
    /// For each page, rows 1 to RowCount-2 are listed as number/weight, which leaves out the total
    /// row 0 and the trailing blank row.
    /// </summary>
    private static string Cards() => Main().Text + " " + string.Concat(Parameters.tabC.TabPages.Cast<TabPage>().Select(p =>
    {
        DataGridView g = (DataGridView)p.Controls[0];
        return p.Text + ":" + string.Join(",", Enumerable.Range(1, g.RowCount - 2).Select(r => g[0, r].Value + "/" + g[2, r].Value)) + " ";
    })) + Status();

    /// <summary>
    /// The file dialog is answered first with the path, then OK is pressed on the given number of
    /// message boxes that the load raises.
    /// </summary>
    private static string Open(string file, int boxes) =>
        UIDialog(() => Click("ToolStripMenuItem_OpenFile"), Enumerable.Repeat(Answer(DialogResult.OK), boxes).Prepend(AnswerFile(file)).ToArray());

    [Fact]
    public void SaveOpenCloseAndQuitAskForUnsavedWork()
    {
        Fresh();
        File.Delete(Menu);
        UI(() =>
        {
            Type(Grid(), 0, 1, "01001");
            Type(Grid(), 2, 1, "1500");
            Type(Grid(), 0, 2, "05004");
            // InsertRow at row 2 (05004) puts a blank row between the foods. The saved line keeps
            // it as the empty pair and counts 3 rows.
            Click("ToolStripMenuItem_InsertRow");
        });
        // Quit and 閉じる ask; Cancel keeps the work; Yes saves (as: no file yet) and closes.
        string said = UIDialog(() => Click("ToolStripMenuItem_Quit"), Answer(DialogResult.Cancel))
            + UIDialog(() => Click("ToolStripMenuItem_CloseFile"), Answer(DialogResult.Cancel));
        string kept = UI(() => Cards());
        // Yes with no file name yet opens the save dialog, which gets Menu. After the close the
        // cards are gone, as the closed string's 献立数: 0 shows.
        said += UIDialog(() => Click("ToolStripMenuItem_CloseFile"), Answer(DialogResult.Yes), AnswerFile(Menu));
        string closed = UI(() => Cards());
        said += Open(Menu, 0);   // behind Form_Wait
        // Row 3 holds 05004 after the insert. The 80 g typed here is what SaveFile writes to the
        // opened file, and no dialog appears, as said ends after the open.
        UI(() => Type(Grid(), 2, 3, "80"));
        UI(() => Click("ToolStripMenuItem_SaveFile"));
        Assert.Equal("APPRON Ver.7.0|作成中の献立があります。保存しますか?\nファイルを閉じる|作成中の献立があります。保存しますか?\nファイルを閉じる|作成中の献立があります。保存しますか?\n保存先のファイルを指定してください。|\n開くファイルを選択してください|\n", said);
        Assert.Equal("APPRON Ver.7.0 献立1:01001/1,500.0,/,05004/100.0 献立2: 献立3: 献立4: 献立5: 献立数: 5　総食品数: 2　総重量: 1,600.0 g|APPRON Ver.7.0 献立数: 0　総食品数: 0　総重量: 0.0 g",
            kept + "|" + closed);
        // The header line holds the version, disp_flag and the card count. Each card line holds
        // its name, its row count and its number/weight pairs.
        Assert.Equal(new[] { "APPRON70," + Parameters.disp_flag + ",5", "献立1,3,01001,1500.0,,,05004,80.0", "献立2,0,", "献立3,0,", "献立4,0,", "献立5,0," }, File.ReadAllLines(Menu, Sjis));
        Assert.Equal("APPRON Ver.7.0 -- " + Menu + " False", UI(() => Main().Text + " " + Parameters.edit_flag));
        File.Delete(Menu);
    }

    [Fact]
    public void OtherVersionWarnsAndLoadsUnknownFoodsSaySoAndUnreadableGivesFiveCards()
    {
        Fresh();
        // The APPRON71 header and the unknown 99999 each raise a box, so Open answers two. Only
        // 01001 loads, on the single card named 朝.
        File.WriteAllText(Menu, "APPRON71,1,1\r\n朝,2,01001,50.0,99999,10.0\r\n", Sjis);
        string said = Open(Menu, 2), shown = UI(() => Cards()) + "\n";
        // A header with nothing after it cannot be read. After one box the cards are five empty
        // ones, and the caption has no file.
        File.WriteAllText(Menu, "APPRON70\r\n", Sjis);
        said += Open(Menu, 1);
        Assert.Equal("開くファイルを選択してください|\n献立の読み込み|読み込まれたデータは他のバージョンで作成されたものです。\nご注意ください。\n献立の読み込み|食品番号: 99999 は存在しません。\n開くファイルを選択してください|\nファイルを開く|献立ファイルを読み込めませんでした。\n", said);
        Assert.Equal("APPRON Ver.7.0 -- " + Menu + " 朝:01001/50.0 献立数: 1　総食品数: 1　総重量: 50.0 g\nAPPRON Ver.7.0 献立1: 献立2: 献立3: 献立4: 献立5: 献立数: 5　総食品数: 0　総重量: 0.0 g", shown + UI(() => Cards()));
        File.Delete(Menu);
    }

    [Fact]
    public void NewStartsAnotherInstanceFromAppDirAfterStoringThePlacement()
    {
        // NewFile stores the window placement in the registry, and Keep puts those values back
        // after the test.
        Keep(Settings, () =>
        {
            UI(() => Click("ToolStripMenuItem_NewFile"));
            (int id, string[] args) = Child("appron.exe");
            RegistryKey key = Registry.CurrentUser.OpenSubKey("Software\\appron70");
            // readlink gives the working folder without a trailing slash, so a / is added before
            // it is compared with AppDir.
            string cwd = System.Diagnostics.Process.Start(new System.Diagnostics.ProcessStartInfo("readlink", "/proc/" + id + "/cwd") { RedirectStandardOutput = true, UseShellExecute = false }).StandardOutput.ReadLine();
            System.Diagnostics.Process.GetProcessById(id).Kill();
            // args[1] is taken as the program's path. The stored main_x, main_y, main_w and main_h
            // must equal the window's Bounds.
            Assert.Equal("appron.exe " + key.GetValue("AppDir") + " " + UI(() => Main().Bounds),
                Path.GetFileName(args[1]) + " " + cwd + "/ " + new System.Drawing.Rectangle((int)key.GetValue("main_x"), (int)key.GetValue("main_y"), (int)key.GetValue("main_w"), (int)key.GetValue("main_h")));
        });
    }
}
