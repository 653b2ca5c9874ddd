/*
 * Checks the edit menu items on a card's grid. Each test builds cards with Card, moves the current
 * cell with Do and clicks an item. It then compares the food numbers, the total row's weight and
 * status item 3 as one string. Status item 3 works as the food count over all cards: 2 while only
 * the first card has foods, and 5 once the second card holds three more.
 */
using System.Linq;
using System.Windows.Forms;
using APPRON70;
using Xunit;
using static AppRunner;

// Job 3: delete a food, insert a row, select all, 一括削除, copy and paste; the paste's rules.
public class EditTests
{
    // The card's food numbers ("-" a blank row), its total weight and the status bar's foods.
    private static string Foods(DataGridView g) => string.Join(",", Enumerable.Range(1, g.RowCount - 1).Select(r => g[0, r].Value ?? "-")) + " " + g[2, 0].Value + " " + Parameters.ssC.Items[3].Text;

    /// <summary>
    /// Column 0 of the row becomes the current cell before the click, so the item acts on that row.
    /// </summary>
    private static void Do(DataGridView g, int row, string item)
    {
        g.CurrentCell = g[0, row];
        Click("ToolStripMenuItem_" + item);
    }

    [Fact]
    public void DeleteInsertDeleteAllCopyAndPaste()
    {
        DataGridView g = Card("01001", "01002", "01003");
        // Row 2 holds 01002. Its prompt is cancelled once and then confirmed, so both messages
        // name the same food.
        string said = UIDialog(() => Do(g, 2, "DeleteFood"), Answer(DialogResult.Cancel)) + UIDialog(() => Do(g, 2, "DeleteFood"), Answer(DialogResult.OK));
        string shown = UI(() =>
        {
            // After the delete, the insert leaves 01001, a blank row, 01003 and the trailing
            // blank, which gives the first expected part (200.0 g, 2 foods).
            Do(g, 2, "InsertRow");
            string s = Foods(g);
            Do(g, 2, "DeleteFood");   // a blank row goes without asking
            Type(g, 2, 2, "50");
            g.ClearSelection();
            // Rows 1 and 2, now 01001 and 01003 at 50 g, are selected in all three columns before
            // Copy. The paste on the second card gives 100 + 50 + 100 = 250 and keeps the 50.0
            // weight.
            for (int c = 0; c < 3; c++) g[c, 1].Selected = g[c, 2].Selected = true;
            Click("ToolStripMenuItem_Copy");
            Parameters.tabC.SelectedIndex = 1;
            Type(Grid(), 0, 1, "05004");
            Do(Grid(), 1, "Paste");   // above the current row
            return s + " " + Foods(g) + " " + Foods(Grid()) + " " + Row(Grid(), 2);
        });
        // Back on the first card, 一括削除 lists every selected food in one prompt. After OK only the
        // blank row remains, so the total is empty and the status count is 3, the second card's
        // foods.
        said += UIDialog(() => { Parameters.tabC.SelectedIndex = 0; Click("ToolStripMenuItem_SelectAll"); Click("ToolStripMenuItem_DeleteAll"); }, Answer(DialogResult.OK));
        Assert.Equal("食材の削除|【こめ　ゆで】 を削除します。\n食材の削除|【こめ　ゆで】 を削除します。\n一括削除|こめ　生\nこめ　乾\nこれらの食材を削除します。\n", said);
        Assert.Equal("01001,-,01003,- 200.0 2 01001,01003,- 150.0 5 01001,01003,05004,- 250.0 5 01003|こめ　乾|50.0 -  3", shown + " " + UI(() => Foods(g)));
    }

    [Fact]
    public void PasteNeedsTheHeaderKnownNumbersAndAFoodRow()
    {
        DataGridView g = Card("01001");
        string said = "";
        // The first text has no 食品番号 header and is refused. The second has the header, so 01002 at
        // 80 g goes above row 1, giving 80 + 100 = 180, while the unknown 99999 stops the rest.
        foreach (string text in new[] { "01002\t\t80\r\n01003", "食品番号\t食品名\t重量\r\n01002\t\t80\r\n99999\r\n01003" })
            said += UIDialog(() => { Clipboard.SetText(text); Do(g, 1, "Paste"); }, Answer(DialogResult.OK));
        // Row 0 is the total row, and a paste there is refused.
        said += UIDialog(() => Do(g, 0, "Paste"), Answer(DialogResult.OK));
        Assert.Equal("貼り付け|｢食品番号｣が含まれていません。\n貼り付け|正しい｢食品番号｣が含まれていません。\n貼り付け|合計行に貼り付けることはできません。\n", said);
        Assert.Equal("01002,01001,- 180.0 2", UI(() => Foods(g)));   // lines before the unknown number stay
    }
}
