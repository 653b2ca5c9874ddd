using System;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;
using System.Windows.Forms;
using APPRON70;
using Xunit;
using static AppRunner;

// 献立の計算･印刷 (Form_Result) from the main menu, on cards filled through their grids.
public class ResultTests
{
    private static readonly Encoding Sjis = Encoding.GetEncoding("Shift_JIS");
    // General tab columns: tick, name, 重量, 熱量, 食物繊維総量; the group tab has no tick column.
    private static readonly int[] General = { 0, 1, 2, 5, 15 }, Group = { 0, 1, 4, 14 };

    // Fresh cards, each filled through its grid with the food numbers given (100 g each).
    private static void Fill(params string[][] cards)
    {
        Fresh();
        UI(() =>
        {
            for (int c = 0; c < cards.Length; c++)
            {
                Parameters.tabC.SelectedIndex = c;
                for (int r = 0; r < cards[c].Length; r++) Type(Grid(), 0, r + 1, cards[c][r]);
            }
            Parameters.tabC.SelectedIndex = 0;
        });
    }

    // 計算･印刷 - 献立の計算･印刷: act runs in Form_Result, then 計算終了; answers answer the
    // dialogs that act opens. Returns each dialog's caption and message.
    private static string Results(Action<Form_Result> act, params Action<Form>[] answers) =>
        UIDialog(() => Click("ToolStripMenuItem_CalcMenus"), new Action<Form>[] { f => f.BeginInvoke((Action)(() =>
        {
            act((Form_Result)f);
            Menu(f, "MenuItem_Result_File_Quit");
        })) }.Concat(answers).ToArray());

    private static void Menu(Form f, string item) => Field<ToolStripItem>(f, item).PerformClick();
    private static TabControl Tabs(Form_Result r) => Field<TabControl>(r, "tabControl_Result");
    private static DataGridView Sheet(Form_Result r, int tab) => (DataGridView)Tabs(r).TabPages[tab].Controls[0];

    // The rows given, a line each: the cells of the columns given.
    private static string Rows(DataGridView g, int[] rows, params int[] cols) =>
        string.Concat(rows.Select(r => string.Join("|", cols.Select(c => g[c, r].Value)) + "\n"));

    // Each line's first fields.
    private static string Head(string[] lines, char sep, int fields) =>
        string.Concat(lines.Select(l => string.Join("|", l.Split(sep).Take(fields)) + "\n"));

    // A mouse click on a row's check box: down, up, click.
    private static void Tick(DataGridView g, int row)
    {
        Rectangle cell = g.GetCellDisplayRectangle(0, row, false);
        MouseEventArgs e = new MouseEventArgs(MouseButtons.Left, 1, cell.X + cell.Width / 2, cell.Y + cell.Height / 2, 0);
        foreach (string m in new[] { "OnMouseDown", "OnMouseUp", "OnMouseClick" })
            typeof(Control).GetMethod(m, BindingFlags.Instance | BindingFlags.NonPublic).Invoke(g, new object[] { e });
    }

    private static string Out(string name)
    {
        string path = Path.Combine(Path.GetTempPath(), "r70-" + name);
        File.Delete(path);
        return path;
    }

    private static string Run(string program, string args)
    {
        using (Process p = Process.Start(new ProcessStartInfo(program, args) { UseShellExecute = false, RedirectStandardOutput = true, RedirectStandardError = true }))
            return p.StandardOutput.ReadToEnd();
    }

    [Fact]
    public void GeneralTabTotalsTheTickedCardsAndTheTotalRowTicksAll()
    {
        Fill(new[] { "01001", "05002" }, new[] { "01002", "11003" });
        string s = "";
        Results(r =>
        {
            DataGridView g = Sheet(r, 0);
            s += Rows(g, new[] { 0, 1, 2, 3 }, General);
            Tick(g, 1);
            s += Rows(g, new[] { 0, 1 }, General);
            Tick(g, 0);
            s += Rows(g, new[] { 0, 2 }, General);
            Tick(g, 0);
            s += Rows(g, new[] { 0 }, General);
        });
        Assert.Equal("True|【総　計】|400.0|2,436|6.7\nTrue|献立1|200.0|1,034|6.0\nTrue|献立2|200.0|1,402|0.7\nTrue|献立3|||\n"
            + "True|【総　計】|200.0|1,402|0.7\nFalse|献立1|200.0|1,034|6.0\n" + "False|【総　計】|||\nFalse|献立2|200.0|1,402|0.7\n"
            + "True|【総　計】|400.0|2,436|6.7\n", s);
    }

    [Fact]
    public void CsvExportWritesTheTabShown()
    {
        Fill(new[] { "01001", "05002" }, new[] { "11003" });
        string general = Out("c.csv"), group = Out("g.csv");
        // A Form_Result each: Mono's file dialog shows the same form again, which UIDialog skips.
        string said = Results(r => Menu(r, "MenuItem_Result_File_CSV"), AnswerFile(general), Answer(DialogResult.OK));
        Results(r =>
        {
            Tabs(r).SelectedIndex = 1;
            Menu(r, "MenuItem_Result_File_CSV");
        }, AnswerFile(group), Answer(DialogResult.OK));
        Assert.Equal("APPRON Ver.7.0: 【計算と印刷】|\n保存先のファイルを指定してください。|\nファイル作成|CSVファイルを出力しました。\n", said);
        string[] lines = File.ReadAllLines(general, Sjis);
        Assert.Equal("献立1\n食品番号|食品名|重量|熱量\n||g|kJ\n01001|こめ　生|100.0|59\n05002|アーモンド　乾|100.0|975\n　|【合　計】|200.0|1034\n"
            + "献立2\n11003|牛かた　ゆで|100.0|979\n|【総　計】|300.0|2013\n", Head(lines.Take(7).Concat(new[] { lines[9], lines.Last() }).ToArray(), ',', 4));
        // Of the group file, the foods and the totals that hold values.
        lines = File.ReadAllLines(group, Sjis).Where(l => l.Split(',').Length > 2 && !l.StartsWith("食品番号") && !l.StartsWith(",,g")).ToArray();
        Assert.Equal("01001|こめ　生|100.0|59\n|【合計】|100.0|59\n05002|アーモンド　乾|100.0|975\n|【合計】|100.0|975\n"
            + "11003|牛かた　ゆで|100.0|979\n|【合計】|100.0|979\n|【総計】|300.0|2013\n", Head(lines, ',', 4));
    }

    [Fact]
    public void ExcelExportSavesTheSheetThroughTheStandIn()
    {
        Fill(new[] { "01001", "05002" });
        string book = Out("c.xlsx");
        Results(r => Menu(r, "MenuItem_Result_File_Excel"), AnswerFile(book), Answer(DialogResult.OK));
        // The sheet is saved before Form_Result releases Excel's COM objects, which Mono refuses.
        string[] lines = File.ReadAllLines(book);
        Assert.Equal("献立1|||\n食品番号|食品名|重量|熱量\n||g|kJ\n'01001|こめ　生|100.0|=RC[-1]*59/100.0\n'05002|アーモンド　乾|100.0|=RC[-1]*975/100.0\n"
            + "　|【合　計】|=sum(R[-3]C:R[-1]C|=sum(R[-3]C:R[-1]C\n|【総　計】|=R[-17]C+R[-13]C+R[-9]C+R[-5]C+R[-1]C|=R[-17]C+R[-13]C+R[-9]C+R[-5]C+R[-1]C\n",
            Head(lines.Take(6).Concat(lines.Skip(lines.Length - 1)).ToArray(), '\t', 4));
    }

    [Fact]
    public void QrExportHoldsQrTxtTheFileNameAndTheGrandTotals()
    {
        Fill(new[] { "01001", "05002" });
        string jpeg = Out("cQR.jpg");
        Results(r => Menu(r, "MenuItem_Result_File_QR"), AnswerFile(jpeg), Answer(DialogResult.OK));
        Assert.Equal(string.Join("\n", File.ReadAllLines(Parameters.FileDir + "qr.txt", Sjis)) + "\n\nV70,r70-cQR\n"
            + "1,034/5.2/8.32/609/20.3/2.1/6.0/0.0/2,838/145/0.56/1.0/111/39/4.3/2,018/743/172", Run("zbarimg", "-q --raw " + jpeg).Replace("\r\n", "\n").TrimEnd());
    }

    [Fact]
    public void PrintThenPreviewPrintToThePrinter()
    {
        Fill(new[] { "01001", "05002" });
        string pdfs = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF");
        string[] before = Directory.Exists(pdfs) ? Directory.GetFiles(pdfs) : new string[0];
        // Print's dialog: OK; the preview: its toolbar's first button, print, then that dialog: OK.
        Action<Form> ok = f => f.Controls.OfType<Button>().First(b => b.Text == "OK").PerformClick();
        Action<Form> print = f =>
        {
            ToolBar bar = f.Controls.OfType<ToolBar>().First();
            typeof(ToolBar).GetMethod("OnButtonClick", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(bar, new object[] { new ToolBarButtonClickEventArgs(bar.Buttons[0]) });
        };
        Results(r =>
        {
            Menu(r, "MenuItem_Result_Print_Print");
            Menu(r, "MenuItem_Result_Print_Preview");
        }, ok, print, ok);
        // Two PDFs, and no more (the preview shows its pages, not prints them); each begins with
        // card 1's block.
        Func<string[]> printed = () => Directory.GetFiles(pdfs).Except(before).Select(f => Run("pdftotext", "-layout " + f + " -")).Where(t => t.Contains("アーモンド")).ToArray();
        WaitFor(() => printed().Length >= 2);
        Thread.Sleep(5000);
        Assert.Equal(2, printed().Length);
        foreach (string text in printed().Select(t => Regex.Replace(t, " +", " ")))
            // pdftotext may run two close columns together.
            Assert.Matches("^献立1\n食品番号 食品名 重量 熱量 ?.*\n.*\n01001 こめ 生 100.0 59 .*\n05002 アーモンド 乾 100.0 975 .*\n 【合 計】 200.0 ?1,034 ", text);
    }

    [Fact]
    public void TotalsStayBlankWhereNoTickedFoodHasAValue()
    {
        // 11003 (肉類) has no 食物繊維総量; card 2's 01001 has, but is unticked.
        Fill(new[] { "11003" }, new[] { "01001" });
        string s = "";
        Results(r =>
        {
            DataGridView g = Sheet(r, 0);
            Tick(g, 2);
            s += Rows(g, new[] { 0, 1, 2, 3 }, General);
            Tabs(r).SelectedIndex = 1;
            s += Rows(Sheet(r, 1), new[] { 0, 1, 11 }, Group);
        });
        Assert.Equal("True|【総　計】|100.0|979|\nTrue|献立1|100.0|979|\nFalse|献立2|100.0|59|1.9\nTrue|献立3|||\n"
            + "【総　計】|100.0|979|\n1. 穀類|||\n11. 肉類|100.0|979|\n", s);
    }

    [Fact]
    public void GroupTabTotalsTheFoodsByTheirNumbersFirstTwoDigits()
    {
        Fill(new[] { "01001", "11003" }, new[] { "01002", "05002" }, new[] { "18001" });
        string s = "";
        Results(r =>
        {
            s += Rows(Sheet(r, 0), new[] { 0 }, 2, 5, 15);
            Tabs(r).SelectedIndex = 1;
            s += Sheet(r, 1).RowCount + "\n" + Rows(Sheet(r, 1), new[] { 0, 1, 5, 11, 17, 18 }, Group);
        });
        // 穀類 takes 01001 and 01002 from two cards; the group total is the general one.
        Assert.Equal("500.0|2,988|8.7\n19\n【総　計】|500.0|2,988|8.7\n1. 穀類|200.0|482|2.6\n5. 種実類|100.0|975|4.1\n"
            + "11. 肉類|100.0|979|\n17. 調味料及び香辛料類|||\n18. 調理済み流通食品類|100.0|552|2.0\n", s);
    }
}
