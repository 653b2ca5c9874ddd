/*
 * Drives the card menu items on the program's UI thread and checks the tab captions, the card
 * count and the menu states as one joined string. The test starts from Fresh's five cards, so
 * renaming, adding and deleting act on known pages, and UIDialog answers each prompt in the order
 * it opens.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using APPRON70;
using Xunit;
using static AppRunner;

// Job 4: rename, add and delete cards.
public class CardTests
{
    /// <summary>
    /// Status item 1 is read as the card count here, which is 6 after one card is added to Fresh's
    /// five.
    /// </summary>
    private static string Cards() => string.Join(",", Parameters.tabC.TabPages.Cast<TabPage>().Select(p => p.Text)) + " " + Parameters.ssC.Items[1].Text;

    /// <summary>
    /// Fills the rename dialog's text box and presses its OK button, so the menu click that opened
    /// the dialog can return.
    /// </summary>
    private static Action<Form> Rename(string name) => f =>
    {
        Field<TextBox>(f, "textBox_Rename").Text = name;
        Field<Button>(f, "button_OK_Rename").PerformClick();
    };

    [Fact]
    public void RenameAddAndDeleteCardsDownToNoneThatDisablesTheMenus()
    {
        Fresh();
        UIDialog(() => Click("ToolStripMenuItem_NewName"), Rename("朝食"));
        UIDialog(() => Click("ToolStripMenuItem_NewName"), Rename(""));   // an empty name keeps the old one
        string shown = UI(() =>
        {
            Click("ToolStripMenuItem_AddCard");
            Type(Grid(), 0, 1, "01001");
            return Cards() + " " + Main().Enabled;
        });
        // A card with foods asks; Cancel keeps it.
        string said = UIDialog(() => Click("ToolStripMenuItem_DeleteCard"), Answer(DialogResult.Cancel)) + UIDialog(() => Click("ToolStripMenuItem_DeleteCard"), Answer(DialogResult.OK));
        shown += UI(() =>
        {
            string s = " " + Cards();
            // Index 4 is the last of the five pages that remain. The expected string shows that
            // these foodless cards are deleted without a prompt, down to a count of 0.
            Parameters.tabC.SelectedIndex = 4;
            while (Parameters.tabC.TabCount > 0) Click("ToolStripMenuItem_DeleteCard");
            // After the last card goes, Save and DeleteFood are expected to be disabled and
            // edit_flag to be false.
            return s + " " + Cards() + Field<ToolStripItem>(Main(), "ToolStripMenuItem_SaveFile").Enabled + Field<ToolStripItem>(Main(), "ToolStripMenuItem_DeleteFood").Enabled + Parameters.edit_flag;
        });
        Assert.Equal("献立カード削除|献立カード 【朝食】 を削除します。\n献立カード削除|献立カード 【朝食】 を削除します。\n", said);
        Assert.Equal("朝食,献立2,献立3,献立4,献立5,献立6 6 True 献立2,献立3,献立4,献立5,献立6 5  0FalseFalseFalse", shown);
    }
}
