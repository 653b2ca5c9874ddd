/*
 * Restarts the app, then checks the start-up message and, on each of the five card tabs, the
 * grid's column count, visibility pattern, first header, total row and row count, followed by the
 * status bar.
 */
using System.Linq;
using System.Windows.Forms;
using APPRON70;
using Xunit;
using static AppRunner;

public class StartTests
{
    [Fact]
    public void StartShowsFiveCardsWithTheColumnsOfDispFlagAndTheStatusBar()
    {
        Restart();
        // The test host's arguments are no menu file: its message, then five fresh cards.
        Assert.Equal("ファイルを開く|献立ファイルを読み込めませんでした。", StartMessage);
        Assert.Equal(string.Concat(Enumerable.Range(1, 5).Select(i => "献立" + i + ":174,True,食品番号,【合　計】,2 ")) + "献立数: 5　総食品数: 0　総重量: 0.0 g",
            UI(() => string.Concat(Parameters.tabC.TabPages.Cast<TabPage>().Select(p =>
            {
                DataGridView g = (DataGridView)p.Controls[0];
                // One character per column, '1' shown and '0' hidden, so StartsWith compares the
                // grid's visibility with disp_flag's leading characters.
                string shown = string.Concat(g.Columns.Cast<DataGridViewColumn>().Select(c => c.Visible ? '1' : '0'));
                return p.Text + ":" + g.ColumnCount + "," + Parameters.disp_flag.StartsWith(shown) + "," + g.Columns[0].HeaderText + "," + g[1, 0].Value + "," + g.RowCount + " ";
            })) + Status()));
    }
}
