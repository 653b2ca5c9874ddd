/*
 * Types numbers, nicknames and weights into card cells and answers the dialogs they raise, then
 * checks rows, totals and the status bar. It also walks 食材選択's group and food lists and
 * right-clicks cells. Form_Nic is answered through its list box and a key event, and Form_Index
 * and Form_Food through their list boxes and buttons. The calculator is answered through buttons
 * found at any nesting depth.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using APPRON70;
using Xunit;
using static AppRunner;

// Jobs 1, 2 and 6 and the grid's rules: number, nickname and weight typed into a card; the food
// index and list; a right-click.
public class GridTests
{
    /// <summary>
    /// Raise calls the list box's protected OnKeyDown, so the key reaches it without real input.
    /// </summary>
    private static Action<Form> Nic(int pick, Keys key) => f =>
    {
        ListBox list = Field<ListBox>(f, "listBox_Nic");
        list.SelectedIndex = pick;
        Raise(list, "OnKeyDown", new KeyEventArgs(key));
    };

    [Fact]
    public void NumberNicknameAndWeightRecomputeRowTotalsAndStatus()
    {
        DataGridView g = Card("01001");
        UI(() =>
        {
            Type(g, 2, 1, "150");
            // The full nickname matches one food, so row 2 gets 05004 and no list opens, which is
            // why this call is not wrapped in UIDialog.
            Type(g, 1, 2, "アーモンドあじつけ");
        });
        // アーモンド is foods 342 and 343: Form_Nic lists them right of the cell; Enter takes one.
        string listed = "";
        UIDialog(() => Type(g, 1, 3, "アーモンド"), f =>
        {
            listed = string.Join(",", Field<ListBox>(f, "listBox_Nic").Items.Cast<string>()) + (f.Left > g.PointToScreen(g.GetCellDisplayRectangle(1, 3, false).Location).X);
            Nic(1, Keys.Enter)(f);
        });
        Assert.Equal("アーモンド　生,アーモンド　乾True", listed);
        // The total row sums each column: 150 + 100 + 100 = 350, 0 + 45 + 0 = 45 and 21 + 474 +
        // 233 = 728. RowCount 5 is the total row, three foods and the blank row.
        Assert.Equal("01001|こめ　生|150.0|0|21 05004|アーモンド　味付け|100.0|45|474 05002|アーモンド　乾|100.0|0|233 　|【合　計】|350.0|45|728 5 献立数: 5　総食品数: 3　総重量: 350.0 g",
            UI(() => string.Concat(new[] { 1, 2, 3, 0 }.Select(r => Row(g, r, 5) + " ")) + g.RowCount + " " + Status()));
    }

    [Fact]
    public void UnknownNumberOrNicknameSaysSoWhileBadWeightsAndEscapeKeepTheOldValue()
    {
        DataGridView g = Card("01002");
        // Each bad input raises one box, and row 1 keeps 01002.
        string said = UIDialog(() => Type(g, 0, 1, "99999"), Answer(DialogResult.OK)) + UIDialog(() => Type(g, 1, 1, "なにか"), Answer(DialogResult.OK));
        // Escape closes Form_Nic without taking either food.
        UIDialog(() => Type(g, 1, 1, "アーモンド"), Nic(1, Keys.Escape));
        UI(() =>
        {
            Type(g, 2, 1, "おおい");   // no number
            Type(g, 2, 2, "50");       // no food in the row
        });
        Assert.Equal("食品番号入力|食品番号【99999】は存在しません。\n食品呼称入力|食品呼称【なにか】は登録されていません。\n", said);
        // Row 1 keeps its 100.0 weight after おおい, and row 2 stays empty (||).
        Assert.Equal("01002|こめ　ゆで|100.0 ||", UI(() => Row(g, 1) + " " + Row(g, 2)));
    }

    [Fact]
    public void TotalsSkipMissingValuesAndStayBlankWhereNoneExists()
    {
        // Column 30 (ﾖｳ素) has no values for 穀類, column 15 (食物繊維総量) none for 肉類.
        DataGridView g = Card("01001");
        // With only 01001, column 30's total is blank and column 15's total is 1.9.
        string shown = UI(() => g[30, 0].Value + "|" + g[15, 0].Value);
        // Card closes the file and builds five new cards, so the grid is fetched again. Each total
        // then sums only the values present: 18 and 1.9.
        g = Card("01001", "11001");
        Assert.Equal("|1.9 18| 18|1.9", shown + UI(() => " " + g[30, 2].Value + "|" + g[15, 2].Value + " " + g[30, 0].Value + "|" + g[15, 0].Value));
    }

    [Fact]
    public void IndexThenFoodListAddsTheFoodAt100gAndBothKeepTheirPlaces()
    {
        Fresh();
        // Keep restores the placement values the two forms write, since the test moves them.
        Keep(new[] { "index_x", "index_y", "index_m", "food_x", "food_y", "food_w", "food_h", "food_m" }, () =>
            Assert.Equal("いも及びでん粉類 02003|さつまいも　蒸し|100.0 献立数: 5　総食品数: 1　総重量: 100.0 g {X=31,Y=32} {X=41,Y=42}", UI(() =>
            {
                // Group 1, food 2 adds 02003 at 100 g on row 1, under the group caption.
                Form_Food food = Pick(1, 2);
                string s = food.Text + " " + Row(Grid(), 1) + " " + Status();
                OpenForm<Form_Index>().Location = new Point(31, 32);
                food.Location = new Point(41, 42);
                OpenForm<Form_Index>().Close();
                // Food -1 adds nothing. The reopened forms are expected back at the locations set
                // before the close.
                food = Pick(0, -1);
                s += " " + OpenForm<Form_Index>().Location + " " + food.Location;
                OpenForm<Form_Index>().Close();
                return s;
            })));
    }

    // 食材選択, a group, then a food (none for -1).
    private static Form_Food Pick(int group, int food)
    {
        // Form_Index is found right after the click within one UI call, so it is open without
        // blocking this call.
        Click("ToolStripMenuItem_SelectFood");
        Form_Index index = OpenForm<Form_Index>();
        Field<ListBox>(index, "listBox_Index").SelectedIndex = group;
        Field<Button>(index, "button_SelectIndex").PerformClick();
        Form_Food list = OpenForm<Form_Food>();
        Field<ListBox>(list, "listBox_Food").SelectedIndex = food;
        Field<Button>(list, "button_FoodSelect").PerformClick();
        return list;
    }

    [Fact]
    public void RightClickOnAWeightOpensTheCalculatorElsewhereTheContextMenu()
    {
        DataGridView g = Card("05004");
        // 100 × 2 = 200, less the refuse (45 %) = 110; OK writes 110 g.
        UIDialog(() => RightClick(g, 2, 1), f =>
        {
            foreach (string key in new[] { "×", "2", "＝", "廃棄量－", "OK" })
                Controls(f).OfType<Button>().First(b => b.Text == key).PerformClick();
        });
        // At 110 g the row's values scale from 100 g: 45 × 1.1 = 49.5 shown as 50, and 474 × 1.1 =
        // 521.4 shown as 521.
        Assert.Equal("05004|アーモンド　味付け|110.0|50|521 True", UI(() =>
        {
            // A right-click on the name column shows the context menu instead. The menu is closed
            // before the UI call returns.
            RightClick(g, 1, 1);
            bool menu = Parameters.context.Visible;
            Parameters.context.Close();
            return Row(g, 1, 5) + " " + menu;
        }));
    }

    // The user clicks a cell, then right-clicks it.
    private static void RightClick(DataGridView g, int col, int row)
    {
        g.CurrentCell = g[col, row];
        Rectangle r = g.GetCellDisplayRectangle(col, row, false);
        // The click point lies 2 px inside the cell's top-left corner, so it hits that cell.
        Raise(g, "OnMouseClick", new MouseEventArgs(MouseButtons.Right, 1, r.X + 2, r.Y + 2, 0));
    }

    /// <summary>
    /// Lists every control below c, each one before its own children.
    /// </summary>
    private static System.Collections.Generic.IEnumerable<Control> Controls(Control c) => c.Controls.Cast<Control>().SelectMany(x => Controls(x).Prepend(x));
}
