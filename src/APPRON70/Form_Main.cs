/*
 * Runs the main window of a menu editor in which each tab page holds one menu card as a
 * DataGridView of foods. On load it fills the static Parameters fields with this form's controls,
 * restores layout and print settings from the current user's Software\appron70 registry key, and
 * either opens the file named on the command line or builds five empty cards. Parameters.edit_flag
 * marks unsaved changes: edits set it, while a successful open, save or close clears it, and
 * closing or opening asks about it first. Loading a file shows Form_Wait on a second thread until
 * the load on this thread returns. Every toolbar button and context-menu item forwards to its menu
 * handler.
 */
using Microsoft.Win32;
using System;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Printing;
using System.Threading;
using System.Windows.Forms;

namespace APPRON70
{
    public class Form_Main : Form
    {
        public Form_Main()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Parameters is filled before the Programs object is created, so that code reading these
        /// static fields during the rest of the load sees this form's menu, tabs, toolbar, status
        /// bar, context menu and print document.
        /// </summary>
        private void Form_Main_Load(object sender, EventArgs e)
        {
            Parameters.frm_Main = this;
            Parameters.menuC = menuStrip_Main;
            Parameters.tabC = tabControl_Main;
            Parameters.tsC = toolStrip_Main;
            Parameters.ssC = statusStrip_Main;
            Parameters.hnd_flag = true;
            Parameters.context = contextMenu_Main;
            Parameters.printdoc = new PrintDocument();
            Programs programs = new Programs();
            RegistryKey registryKey = Registry.CurrentUser;
            // The key is opened read-only here. Form_Main_FormClosing writes the same values back
            // through a writable handle, so each value read below has a matching write.
            registryKey = registryKey.OpenSubKey("Software\\appron70");
            // Maps the stored state to a window state: 0 gives Normal, 1 gives Minimized, and any
            // other value gives Maximized. For example, the 2 that FormClosing stores for a
            // maximized window restores it maximized.
            WindowState = ((int)registryKey.GetValue("main_s", 0) == 0)
            ? FormWindowState.Normal
            : (((int)registryKey.GetValue("main_s", 0) == 1)
            ? FormWindowState.Minimized
            : FormWindowState.Maximized);
            int x = (int)registryKey.GetValue("main_x", 100);
            int y = (int)registryKey.GetValue("main_y", 100);
            // When Parameters.process_flag is set, the saved position is shifted by 20 pixels on
            // both axes. For example, a saved 100,100 becomes 120,120.
            Location = new Point((Parameters.process_flag ? (x + 20) : x), (Parameters.process_flag ? (y + 20) : y));
            Width = (int)registryKey.GetValue("main_w", 800);
            Height = (int)registryKey.GetValue("main_h", 600);
            // Only a stored 1 shows the toolbar. The menu check mark is copied from the result so
            // the two start in step, which ToolStripMenuItem_ToolBar_Click relies on.
            toolStrip_Main.Visible = ((int)registryKey.GetValue("ToolBar", 1) == 1);
            ToolStripMenuItem_ToolBar.Checked = toolStrip_Main.Visible;
            // The display-option string is read and later written back verbatim. Nothing in this
            // form interprets it. The long literal is only the default used when the value is
            // absent.
            Parameters.disp_flag = (string)registryKey.GetValue("dispflag", "111001001001000100001110010000000000001000000110100010101000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000");
            // Landscape is on by default. Each margin defaults to 59, in PrintDocument's
            // hundredths of an inch, which is about 15 mm.
            Parameters.printdoc.DefaultPageSettings.Landscape = ((int)registryKey.GetValue("PrintLandScape", 1) == 1);
            Parameters.printdoc.DefaultPageSettings.Margins.Top = (int)registryKey.GetValue("PrintTop", 59);
            Parameters.printdoc.DefaultPageSettings.Margins.Bottom = (int)registryKey.GetValue("PrintBottom", 59);
            Parameters.printdoc.DefaultPageSettings.Margins.Left = (int)registryKey.GetValue("PrintLeft", 59);
            Parameters.printdoc.DefaultPageSettings.Margins.Right = (int)registryKey.GetValue("PrintRight", 59);
            registryKey.Close();
            // Element 0 of the command-line arguments is the program itself, so a length above 1
            // means a file was passed. Only element 1 is used, and any further arguments are
            // ignored.
            if (Environment.GetCommandLineArgs().Length > 1)
            {
                string[] commandLineArgs = Environment.GetCommandLineArgs();
                Parameters.p_frm = this;
                Cursor.Current = Cursors.WaitCursor;
                // The wait dialog runs on its own thread, because this thread is busy with
                // OpenFilebyName and cannot pump messages for it.
                if (thread == null)
                {
                    // The wait dialog is created and shown on this new thread by ThreadMain, while
                    // this thread goes on to the load below.
                    thread = new Thread(ThreadMain);
                    // Parameters.running is raised before the thread starts. It is lowered again
                    // once OpenFilebyName returns, and that lowering is the only signal this form
                    // gives to the waiting side.
                    Parameters.running = true;
                    thread.Start();
                }
                else
                {
                    // This branch is taken only when a wait thread is already set. It reports a
                    // failed load and falls back to five empty cards, and it never reads the
                    // argument.
                    MsgBox.Show(this, "献立ファイルを読み込めませんでした。", "ファイルを開く", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                    for (int i = 0; i < 5; i++)
                    {
                        programs.MenuCard_Add("献立" + (i + 1).ToString());
                    }
                    programs.StatusUpdate();
                    Parameters.edit_flag = false;
                    return;
                }
                // The pages are cleared before the load, so no earlier page remains next to
                // whatever the load creates.
                Parameters.tabC.TabPages.Clear();
                bool opened = programs.OpenFilebyName(commandLineArgs[1]);
                Parameters.running = false;
                // Join blocks until Application.Run in ThreadMain returns, so the thread is
                // finished before the field is reset to null. Resetting it lets the next load
                // start a new thread.
                thread.Join();
                thread = null;
                Cursor.Current = Cursors.Default;
                if (opened)
                {
                    // The title carries the full path after this prefix.
                    // ToolStripMenuItem_SaveFile_Click recovers the save path by stripping the
                    // prefix, so the title format and that code must stay in step.
                    Text = "APPRON Ver.7.0 -- " + commandLineArgs[1];
                }
                else
                {
                    Text = "APPRON Ver.7.0";
                    MsgBox.Show(this, "献立ファイルを読み込めませんでした。", "ファイルを開く", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                    // On a failed load the bare title is kept, and the document falls back to five
                    // cards named 献立1 through 献立5, the same as a start without an argument.
                    for (int i = 0; i < 5; i++)
                    {
                        programs.MenuCard_Add("献立" + (i + 1).ToString());
                    }
                }
            }
            else
            {
                // The names come from i + 1, so the five cards are named 献立1 to 献立5.
                for (int i = 0; i < 5; i++)
                {
                    programs.MenuCard_Add("献立" + (i + 1).ToString());
                }
            }
            // The status bar is refreshed and edit_flag is cleared after the cards are built. A
            // fresh or just-opened document therefore starts out unmodified.
            programs.StatusUpdate();
            Parameters.edit_flag = false;
        }

        /// <summary>
        /// A single food-index window is reused across clicks. It is recreated only when none
        /// exists yet or the last one was closed and disposed.
        /// </summary>
        private void ToolStripMenuItem_SelectFood_Click(object sender, EventArgs e)
        {
            if (Parameters.frm_Index == null || Parameters.frm_Index.IsDisposed)
            {
                Parameters.frm_Index = new Form_Index();
            }
            Parameters.frm_Index.Show();
        }

        private void ToolStripMenuItem_Quit_Click(object sender, EventArgs e)
        {
            Close();
        }

        /// <summary>
        /// The Yes branch saves through ToolStripMenuItem_SaveFile_Click, which sets return_flag.
        /// If the save fails or the Save As dialog is cancelled, the close is cancelled too. Window
        /// and print settings are written only when the close goes ahead.
        /// </summary>
        private void Form_Main_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (Parameters.edit_flag)
            {
                DialogResult dialogResult = MsgBox.Show(this, "作成中の献立があります。保存しますか?", "APPRON Ver.7.0", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question);
                switch (dialogResult)
                {
                    case DialogResult.Cancel:
                        e.Cancel = true;
                        return;
                    case DialogResult.No:
                        break;
                    default:
                        if (dialogResult != DialogResult.Yes)
                        {
                            break;
                        }
                        ToolStripMenuItem_SaveFile_Click(sender, e);
                        if (!return_flag)
                        {
                            e.Cancel = true;
                            return;
                        }
                        break;
                }
            }
            RegistryKey registryKey = Registry.CurrentUser.OpenSubKey("Software\\appron70", true);
            // Uses the inverse of the mapping read on load: 0 for Normal, 1 for Minimized and 2
            // for Maximized.
            registryKey.SetValue("main_s", (WindowState == FormWindowState.Normal) ? 0 : ((WindowState == FormWindowState.Minimized) ? 1 : 2));
            registryKey.SetValue("main_x", Location.X);
            registryKey.SetValue("main_y", Location.Y);
            registryKey.SetValue("main_w", Width);
            registryKey.SetValue("main_h", Height);
            registryKey.SetValue("ToolBar", toolStrip_Main.Visible ? 1 : 0);
            registryKey.SetValue("dispflag", Parameters.disp_flag);
            registryKey.SetValue("PrintLandScape", Parameters.printdoc.DefaultPageSettings.Landscape ? 1 : 0);
            registryKey.SetValue("PrintTop", Parameters.printdoc.DefaultPageSettings.Margins.Top);
            registryKey.SetValue("PrintBottom", Parameters.printdoc.DefaultPageSettings.Margins.Bottom);
            registryKey.SetValue("PrintLeft", Parameters.printdoc.DefaultPageSettings.Margins.Left);
            registryKey.SetValue("PrintRight", Parameters.printdoc.DefaultPageSettings.Margins.Right);
            registryKey.Close();
            base.Dispose();
        }

        /// <summary>
        /// Removes the current row. The first row is the total row (see the paste check) and, like
        /// the last row, it is never removed. A row with no value in column 0 is dropped without
        /// asking and without recalculating sums. A food row is removed only after a confirmation
        /// that names it from column 1.
        /// </summary>
        private void ToolStripMenuItem_DeleteFood_Click(object sender, EventArgs e)
        {
            Programs programs = new Programs();
            // Like the other grid handlers, this assumes a selected page whose first child control
            // is the grid.
            DataGridView dataGridView = (DataGridView)Parameters.tabC.SelectedTab.Controls[0];
            if (dataGridView.CurrentCell.RowIndex == 0 || dataGridView.CurrentCell.RowIndex == dataGridView.RowCount - 1)
            {
                return;
            }
            if (dataGridView[0, dataGridView.CurrentCell.RowIndex].Value == null)
            {
                dataGridView.Rows.RemoveAt(dataGridView.CurrentCell.RowIndex);
                Parameters.edit_flag = true;
                return;
            }
            if (MsgBox.Show(this, "【" + dataGridView[1, dataGridView.CurrentCell.RowIndex].Value + "】 を削除します。", "食材の削除", MessageBoxButtons.OKCancel, MessageBoxIcon.Asterisk) == DialogResult.OK)
            {
                dataGridView.Rows.RemoveAt(dataGridView.CurrentCell.RowIndex);
                programs.SumUpdate(dataGridView);
                programs.StatusUpdate();
                Parameters.edit_flag = true;
            }
        }

        /// <summary>
        /// Inserts an empty row above the current one. Rows can never be inserted above row 0, so
        /// the total row stays first.
        /// </summary>
        private void ToolStripMenuItem_InsertRow_Click(object sender, EventArgs e)
        {
            DataGridView dataGridView = (DataGridView)Parameters.tabC.SelectedTab.Controls[0];
            if (dataGridView.CurrentCell.RowIndex == 0)
            {
                return;
            }
            dataGridView.Rows.Insert(dataGridView.CurrentCell.RowIndex, new object[0]);
            Parameters.edit_flag = true;
        }

        /// <summary>
        /// Closes any helper windows through Form_ifClose, then renames the selected card to the
        /// name field the rename dialog holds once it closes.
        /// </summary>
        private void ToolStripMenuItem_NewName_Click(object sender, EventArgs e)
        {
            new Programs().Form_ifClose();
            Form_Rename form_Rename = new Form_Rename();
            form_Rename.ShowDialog(this);
            Parameters.tabC.SelectedTab.Text = form_Rename.name;
            Parameters.edit_flag = true;
        }

        /// <summary>
        /// The new name is the page count plus one. For example, three cards give 献立4. After a
        /// deletion the names can repeat: with 献立1, 献立3 and 献立4 left after deleting 献立2, the next
        /// card is named 献立4 again.
        /// </summary>
        private void ToolStripMenuItem_AddCard_Click(object sender, EventArgs e)
        {
            int tabCount = Parameters.tabC.TabCount;
            Programs programs = new Programs();
            programs.MenuCard_Add("献立" + (tabCount + 1).ToString());
            programs.StatusUpdate();
            Parameters.edit_flag = true;
        }

        /// <summary>
        /// Asks for confirmation only when the grid has more than two rows, so a card with two rows
        /// or fewer is removed at once. When the last card goes, the menus are switched off and
        /// edit_flag is cleared, because nothing is left to save.
        /// </summary>
        private void ToolStripMenuItem_DeleteCard_Click(object sender, EventArgs e)
        {
            Programs programs = new Programs();
            DataGridView dataGridView = (DataGridView)Parameters.tabC.SelectedTab.Controls[0];
            programs.Form_ifClose();
            if (dataGridView.RowCount > 2 && MsgBox.Show(this, "献立カード 【" + Parameters.tabC.SelectedTab.Text + "】 を削除します。", "献立カード削除", MessageBoxButtons.OKCancel, MessageBoxIcon.Asterisk) == DialogResult.Cancel)
            {
                return;
            }
            ActiveControl = tabControl_Main; // (Mono: see ToolStripMenuItem_CloseFile_Click)
            Parameters.tabC.TabPages.Remove(Parameters.tabC.SelectedTab);
            programs.StatusUpdate();
            Parameters.edit_flag = true;
            if (Parameters.tabC.TabCount == 0)
            {
                programs.Form_ifClose();
                programs.MenuSwitch(false);
                Parameters.edit_flag = false;
            }
        }

        /// <summary>
        /// Writes the current window geometry before launching, so that a process reading these
        /// keys at start, as Form_Main_Load does, opens with this window's size and place. It then
        /// starts "appron" from the registered application folder, or from the built-in path when
        /// AppDir is absent.
        /// </summary>
        private void ToolStripMenuItem_NewFile_Click(object sender, EventArgs e)
        {
            RegistryKey registryKey = Registry.CurrentUser.OpenSubKey("Software\\appron70", true);
            registryKey.SetValue("main_s", (WindowState == FormWindowState.Normal) ? 0 : ((WindowState == FormWindowState.Minimized) ? 1 : 2));
            registryKey.SetValue("main_x", Location.X);
            registryKey.SetValue("main_y", Location.Y);
            registryKey.SetValue("main_w", Width);
            registryKey.SetValue("main_h", Height);
            string appDir = (string)registryKey.GetValue("AppDir", "c:\\Program Files (x86)\\Appron70\\");
            registryKey.Close();
            ProcessStartInfo processStartInfo = new ProcessStartInfo();
            processStartInfo.FileName = "appron";
            processStartInfo.WorkingDirectory = appDir;
            Process.Start(processStartInfo);
        }

        /// <summary>
        /// The existing menu is discarded only after the user agrees, and only when it has unsaved
        /// edits. It then follows the same wait-thread, clear, load and join sequence as a file
        /// passed at start.
        /// </summary>
        private void ToolStripMenuItem_OpenFile_Click(object sender, EventArgs e)
        {
            Programs programs = new Programs();
            programs.Form_ifClose();
            if (Parameters.edit_flag && MsgBox.Show(this, "作成中の献立があります。消去してよろしいですか?", "ファイルを開く", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) == DialogResult.Cancel)
            {
                return;
            }
            if (openFileDialog_Main.ShowDialog() == DialogResult.Cancel)
            {
                return;
            }
            Parameters.p_frm = this;
            Cursor.Current = Cursors.WaitCursor;
            thread = new Thread(ThreadMain);
            Parameters.running = true;
            thread.Start();
            ActiveControl = tabControl_Main; // (Mono: see ToolStripMenuItem_CloseFile_Click)
            Parameters.tabC.TabPages.Clear();
            bool opened = programs.OpenFilebyName(openFileDialog_Main.FileName);
            Parameters.running = false;
            thread.Join();
            thread = null;
            Cursor.Current = Cursors.Default;
            if (opened)
            {
                Text = "APPRON Ver.7.0 -- " + openFileDialog_Main.FileName;
            }
            else
            {
                Text = "APPRON Ver.7.0";
                MsgBox.Show(this, "献立ファイルを読み込めませんでした。", "ファイルを開く", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                for (int i = 0; i < 5; i++)
                {
                    programs.MenuCard_Add("献立" + (i + 1).ToString());
                }
            }
            // Selects the first page so that the grid handlers, which read SelectedTab, have a
            // page to act on.
            Parameters.tabC.SelectedTab = Parameters.tabC.TabPages[0];
            programs.StatusUpdate();
            Parameters.edit_flag = false;
        }

        /// <summary>
        /// Application.Run gives the wait form its own message loop on this thread. It returns when
        /// that form closes, which ends the thread the load code joins on.
        /// </summary>
        private void ThreadMain()
        {
            // Mono's ShowDialog disables the open forms of every thread, racing this window's own
            // message boxes, which left it disabled: the wait box runs the loop of its own thread.
            Application.Run(new Form_Wait());
        }

        /// <summary>
        /// Follows the same save prompt as closing the window. Cancel, or a failed or cancelled
        /// save, leaves the document open. Otherwise the pages are cleared and the menus are
        /// switched off until a file is opened or created.
        /// </summary>
        private void ToolStripMenuItem_CloseFile_Click(object sender, EventArgs e)
        {
            Programs programs = new Programs();
            programs.Form_ifClose();
            if (Parameters.edit_flag)
            {
                DialogResult dialogResult = MsgBox.Show(this, "作成中の献立があります。保存しますか?", "ファイルを閉じる", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question);
                switch (dialogResult)
                {
                    case DialogResult.Cancel:
                        return;
                    case DialogResult.No:
                        break;
                    default:
                        if (dialogResult != DialogResult.Yes)
                        {
                            break;
                        }
                        ToolStripMenuItem_SaveFile_Click(sender, e);
                        if (!return_flag)
                        {
                            return;
                        }
                        break;
                }
            }
            Text = "APPRON Ver.7.0";
            // Mono moves the focus out of a removed page into the tab control, which then reads
            // a page that is gone: the focus goes to the tab control first.
            ActiveControl = tabControl_Main;
            Parameters.tabC.TabPages.Clear();
            programs.StatusUpdate(); // the counts of the cards just cleared stayed on the status bar
            programs.MenuSwitch(false);
            Parameters.edit_flag = false;
        }

        /// <summary>
        /// A bare title means no file has been named yet, so the call goes to Save As. Otherwise
        /// the path is the title minus its prefix: for example, "APPRON Ver.7.0 -- C:\m\a.amn"
        /// gives "C:\m\a.amn". The outcome is left in return_flag for the close handlers.
        /// </summary>
        private void ToolStripMenuItem_SaveFile_Click(object sender, EventArgs e)
        {
            if (Text == "APPRON Ver.7.0")
            {
                ToolStripMenuItem_SaveAsFile_Click(sender, e);
                return;
            }
            string fileName = Text.Replace("APPRON Ver.7.0 -- ", "");
            if (new Programs().SaveFilebyName(fileName))
            {
                Parameters.edit_flag = false;
                return_flag = true;
                return;
            }
            return_flag = false;
        }

        /// <summary>
        /// A cancelled dialog counts as a failed save in return_flag, so a close that asked for the
        /// save is aborted. A successful save puts the path in the title, so a later plain save
        /// overwrites the same file.
        /// </summary>
        private void ToolStripMenuItem_SaveAsFile_Click(object sender, EventArgs e)
        {
            Programs programs = new Programs();
            programs.Form_ifClose();
            if (saveFileDialog_Main.ShowDialog() == DialogResult.Cancel)
            {
                return_flag = false;
                return;
            }
            if (programs.SaveFilebyName(saveFileDialog_Main.FileName))
            {
                Text = "APPRON Ver.7.0 -- " + saveFileDialog_Main.FileName;
                return_flag = true;
                Parameters.edit_flag = false;
                return;
            }
            return_flag = false;
        }

        private void ToolStripMenuItem_SelectAll_Click(object sender, EventArgs e)
        {
            ((DataGridView)Parameters.tabC.SelectedTab.Controls[0]).SelectAll();
        }

        /// <summary>
        /// A row counts as selected when any of its cells is selected. Its column 1 text is listed
        /// in the confirmation, and rows without one show as (空行).
        /// </summary>
        private void ToolStripMenuItem_DeleteAll_Click(object sender, EventArgs e)
        {

            Programs programs = new Programs();
            DataGridView dataGridView = (DataGridView)Parameters.tabC.SelectedTab.Controls[0];
            bool[] selectedRows = new bool[dataGridView.Rows.Count];
            for (int i = 0; i < selectedRows.Length; i++)
            {
                selectedRows[i] = false;
            }
            for (int i = 0; i < dataGridView.SelectedCells.Count; i++)
            {
                selectedRows[dataGridView.SelectedCells[i].RowIndex] = true;
            }
            string names = "";
            // Starts at 1 and stops before the last index, so the total row and the last row are
            // never listed or removed, as in single-row delete.
            for (int i = 1; i < selectedRows.Length - 1; i++)
            {
                if (selectedRows[i])
                {
                    names = names + (dataGridView[1, i].Value ?? "(空行)") + "\n";
                }
            }
            if (MsgBox.Show(this, names + "これらの食材を削除します。", "一括削除", MessageBoxButtons.OKCancel, MessageBoxIcon.Asterisk) == DialogResult.OK)
            {
                // Rows are removed from the bottom up, so indices not yet reached stay valid. With
                // rows 2 and 4 selected, row 4 goes first. Removing row 2 first would shift the
                // old row 4 to index 3.
                for (int i = selectedRows.Length - 2; i > 0; i--)
                {
                    if (selectedRows[i])
                    {
                        dataGridView.Rows.RemoveAt(i);
                    }
                }
            }
            programs.SumUpdate(dataGridView);
            programs.StatusUpdate();
            Parameters.edit_flag = true;
        }

        private void ToolStripMenuItem_Copy_Click(object sender, EventArgs e)
        {
            DataObject data = ((DataGridView)Parameters.tabC.SelectedTab.Controls[0]).GetClipboardContent();
            // Mono's text starts each line with the hidden row header's cell and ends lines with
            // "\n"; 貼り付け reads .NET's text, which has neither.
            if (MonoGrid.onMono)
            {
                // In Multiline mode "^\t" matches a tab at the start of each line, which is
                // dropped, and each "\n" becomes "\r\n". For example, "\tA\tB\n\tC\tD\n" becomes
                // "A\tB\r\nC\tD\r\n". Both text formats are replaced so that either reader gets
                // the corrected text.
                string text = System.Text.RegularExpressions.Regex.Replace((string)data.GetData(DataFormats.Text), "^\t|\n", m => m.Value == "\n" ? "\r\n" : "", System.Text.RegularExpressions.RegexOptions.Multiline);
                data.SetData(DataFormats.Text, text);
                data.SetData(DataFormats.UnicodeText, text);
            }
            Clipboard.SetDataObject(data);
        }

        /// <summary>
        /// Expects tab-separated text whose first line starts with 食品番号. Each later line gives a
        /// food ID in column 0 and an optional weight in column 2. Rows are inserted above the
        /// current row in clipboard order, and any exception ends the paste with a message.
        /// </summary>
        private void ToolStripMenuItem_Paste_Click(object sender, EventArgs e)
        {
            if (!Clipboard.ContainsData(DataFormats.Text))
            {
                return;
            }
            try
            {
                Programs programs = new Programs();
                FoodProperty foodProperty = default(FoodProperty);
                DataGridView dataGridView = (DataGridView)Parameters.tabC.SelectedTab.Controls[0];
                if (dataGridView.CurrentCell.RowIndex == 0)
                {
                    MsgBox.Show(this, "合計行に貼り付けることはできません。", "貼り付け", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                }
                else
                {
                    double weight;
                    string[] separator = new string[]
                    {
                    "\r\n"
                    };
                    string text = Clipboard.GetText();
                    // A spreadsheet's copy ends its last line with a line break, which starts no
                    // further line.
                    string[] lines = (text.EndsWith("\r\n") ? text.Remove(text.Length - 2) : text).Split(separator, StringSplitOptions.None);
                    // Text with no line after the header pastes nothing and shows no message.
                    if (lines.Length >= 2)
                    {
                        string[] cells = lines[0].Split('\t');
                        if (cells[0] != "食品番号")
                        {
                            MsgBox.Show(this, "｢食品番号｣が含まれていません。", "貼り付け", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                        }
                        else
                        {
                            for (int i = 1; i < lines.Length; i++)
                            {
                                // The weight defaults to 100 when column 2 is missing. It is reset
                                // to 100 when parsing fails, because a failed TryParse leaves 0 in
                                // weight. For example, "<id>\tname\t35.5" gives 35.5, while
                                // "<id>\tname\tabc" and "<id>\tname" both give 100.
                                weight = 100.0;
                                cells = lines[i].Split('\t');
                                if (cells.Length > 2 && !double.TryParse(cells[2], out weight))
                                {
                                    weight = 100.0;
                                }
                                // A line with an empty ID becomes a blank row, which keeps gaps
                                // from the source in place.
                                if (cells[0] == "")
                                {
                                    dataGridView.Rows.Insert(dataGridView.CurrentCell.RowIndex, new object[0]);
                                }
                                else
                                {
                                    // An ID that IDToNum cannot match gives -1. The paste stops
                                    // there, and rows already inserted by earlier lines are kept.
                                    int foodNum = programs.IDToNum(cells[0]);
                                    if (foodNum == -1)
                                    {
                                        MsgBox.Show(this, "正しい｢食品番号｣が含まれていません。", "貼り付け", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                                        return;
                                    }
                                    foodProperty = programs.GetOneFood(foodNum);
                                    // The insert pushes the current row down by one, so the new
                                    // row sits at RowIndex - 1, which SetRow fills. With the
                                    // current row at 5, the first food lands in row 5 and the
                                    // current row becomes 6. The next food then lands in row 6,
                                    // which keeps the clipboard order.
                                    dataGridView.Rows.Insert(dataGridView.CurrentCell.RowIndex, new object[0]);
                                    programs.SetRow(dataGridView, dataGridView.CurrentCell.RowIndex - 1, foodProperty, weight);
                                    programs.SumUpdate(dataGridView);
                                    programs.StatusUpdate();
                                    Parameters.edit_flag = true;
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MsgBox.Show(this, "貼り付けに失敗しました。: " + ex, "貼り付け", MessageBoxButtons.OK, MessageBoxIcon.Hand);
            }
        }

        /// <summary>
        /// Closes any helper windows first, then shows the calculation and print window modally
        /// over this one.
        /// </summary>
        private void ToolStripMenuItem_CalcMenus_Click(object sender, EventArgs e)
        {
            Programs programs = new Programs();
            programs.Form_ifClose();
            Form_Result form_Result = new Form_Result();
            form_Result.ShowDialog(this);
        }

        private void ToolStripMenuItem_OptionDisplay_Click(object sender, EventArgs e)
        {
            Programs programs = new Programs();
            programs.Form_ifClose();
            new Form_DispSet().ShowDialog(this);
        }

        /// <summary>
        /// The dialog edits Parameters.printdoc's page settings, with margins shown in metric
        /// units. The result is written to the registry when the main window closes.
        /// </summary>
        private void ToolStripMenuItem_OptionPrint_Click(object sender, EventArgs e)
        {
            PageSetupDialog pageSetupDialog = new PageSetupDialog();
            pageSetupDialog.EnableMetric = true;
            pageSetupDialog.Document = Parameters.printdoc;
            if (pageSetupDialog.ShowDialog() == DialogResult.OK)
            {
                Parameters.printdoc = pageSetupDialog.Document;
            }
        }

        /// <summary>
        /// The check mark still holds its old state when this runs, so the toolbar takes its
        /// opposite before the mark is flipped. For example, a checked item with a visible toolbar
        /// becomes hidden and unchecked.
        /// </summary>
        private void ToolStripMenuItem_ToolBar_Click(object sender, EventArgs e)
        {
            ToolStripMenuItem toolStripMenuItem = (ToolStripMenuItem)sender;
            Parameters.tsC.Visible = !toolStripMenuItem.Checked;
            toolStripMenuItem.Checked = !toolStripMenuItem.Checked;
        }

        private void ToolStripMenuItem_DispHelp_Click(object sender, EventArgs e)
        {
            // The help file is looked up by name in the folder held in Parameters.FileDir.
            Help.ShowHelp(this, Parameters.FileDir + "APPRON.chm");
        }

        private void ToolStripMenuItem_About_Click(object sender, EventArgs e)
        {
            new Form_About().ShowDialog(this);
        }

        /// <summary>
        /// This and the toolbar handlers below forward to the menu handlers, so each action has one
        /// implementation.
        /// </summary>
        private void ToolStripButton_NewFile_Click(object sender, EventArgs e)
        {
            ToolStripMenuItem_NewFile_Click(sender, e);
        }

        private void ToolStripButton_OpenFile_Click(object sender, EventArgs e)
        {
            ToolStripMenuItem_OpenFile_Click(sender, e);
        }

        private void ToolStripButton_SaveFile_Click(object sender, EventArgs e)
        {
            ToolStripMenuItem_SaveFile_Click(sender, e);
        }

        private void ToolStripButton_SelectFood_Click(object sender, EventArgs e)
        {
            ToolStripMenuItem_SelectFood_Click(sender, e);
        }

        private void ToolStripButton_DeleteFood_Click(object sender, EventArgs e)
        {
            ToolStripMenuItem_DeleteFood_Click(sender, e);
        }

        private void ToolStripButton_InsertRow_Click(object sender, EventArgs e)
        {
            ToolStripMenuItem_InsertRow_Click(sender, e);
        }

        private void ToolStripButton_Copy_Click(object sender, EventArgs e)
        {
            ToolStripMenuItem_Copy_Click(sender, e);
        }

        private void ToolStripButton_Paste_Click(object sender, EventArgs e)
        {
            ToolStripMenuItem_Paste_Click(sender, e);
        }

        private void ToolStripButton_NewName_Click(object sender, EventArgs e)
        {
            ToolStripMenuItem_NewName_Click(sender, e);
        }

        /// <summary>
        /// Double-clicking the tab strip renames the selected card, the same as the rename menu
        /// item.
        /// </summary>
        private void TabControl_Main_DoubleClick(object sender, EventArgs e)
        {
            ToolStripMenuItem_NewName_Click(sender, e);
        }

        private void ToolStripButton_AddCard_Click(object sender, EventArgs e)
        {
            ToolStripMenuItem_AddCard_Click(sender, e);
        }

        private void ToolStripButton_DeleteCard_Click(object sender, EventArgs e)
        {
            ToolStripMenuItem_DeleteCard_Click(sender, e);
        }

        private void ToolStripButton_CalcMenus_Click(object sender, EventArgs e)
        {
            ToolStripMenuItem_CalcMenus_Click(sender, e);
        }

        private void ToolStripButton_DispHelp_Click(object sender, EventArgs e)
        {
            ToolStripMenuItem_DispHelp_Click(sender, e);
        }

        /// <summary>
        /// The context-menu handlers forward to the same menu handlers as the toolbar.
        /// </summary>
        private void ContextMenu_SelectFood_Click(object sender, EventArgs e)
        {
            ToolStripMenuItem_SelectFood_Click(sender, e);
        }

        private void ContextMenu_DeleteFood_Click(object sender, EventArgs e)
        {
            ToolStripMenuItem_DeleteFood_Click(sender, e);
        }

        private void ContextMenu_InsertRow_Click(object sender, EventArgs e)
        {
            ToolStripMenuItem_InsertRow_Click(sender, e);
        }

        private void ContextMenu_Copy_Click(object sender, EventArgs e)
        {
            ToolStripMenuItem_Copy_Click(sender, e);
        }

        private void ContextMenu_Paste_Click(object sender, EventArgs e)
        {
            ToolStripMenuItem_Paste_Click(sender, e);
        }

        /// <summary>
        /// Disposes the component container, which owns the tooltip and the context menu, before
        /// the base form is disposed.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the menus, toolbar, status bar, tab control, file dialogs and context menu, and
        /// wires each Click to its handler. The toolbar check mark set here is overwritten from the
        /// registry in Form_Main_Load.
        /// </summary>
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager componentResourceManager = new System.ComponentModel.ComponentResourceManager(typeof(Form_Main));
            menuStrip_Main = new System.Windows.Forms.MenuStrip();
            ToolStripMenuItem_File = new System.Windows.Forms.ToolStripMenuItem();
            ToolStripMenuItem_NewFile = new System.Windows.Forms.ToolStripMenuItem();
            ToolStripMenuItem_OpenFile = new System.Windows.Forms.ToolStripMenuItem();
            ToolStripMenuItem_CloseFile = new System.Windows.Forms.ToolStripMenuItem();
            toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            ToolStripMenuItem_SaveFile = new System.Windows.Forms.ToolStripMenuItem();
            ToolStripMenuItem_SaveAsFile = new System.Windows.Forms.ToolStripMenuItem();
            toolStripSeparator2 = new System.Windows.Forms.ToolStripSeparator();
            ToolStripMenuItem_Quit = new System.Windows.Forms.ToolStripMenuItem();
            ToolStripMenuItem_Edit = new System.Windows.Forms.ToolStripMenuItem();
            ToolStripMenuItem_SelectFood = new System.Windows.Forms.ToolStripMenuItem();
            ToolStripMenuItem_DeleteFood = new System.Windows.Forms.ToolStripMenuItem();
            ToolStripMenuItem_InsertRow = new System.Windows.Forms.ToolStripMenuItem();
            toolStripSeparator3 = new System.Windows.Forms.ToolStripSeparator();
            ToolStripMenuItem_Copy = new System.Windows.Forms.ToolStripMenuItem();
            ToolStripMenuItem_Paste = new System.Windows.Forms.ToolStripMenuItem();
            ToolStripMenuItem_SelectAll = new System.Windows.Forms.ToolStripMenuItem();
            ToolStripMenuItem_DeleteAll = new System.Windows.Forms.ToolStripMenuItem();
            toolStripSeparator4 = new System.Windows.Forms.ToolStripSeparator();
            ToolStripMenuItem_NewName = new System.Windows.Forms.ToolStripMenuItem();
            toolStripSeparator5 = new System.Windows.Forms.ToolStripSeparator();
            ToolStripMenuItem_AddCard = new System.Windows.Forms.ToolStripMenuItem();
            ToolStripMenuItem_DeleteCard = new System.Windows.Forms.ToolStripMenuItem();
            ToolStripMenuItem_Calc = new System.Windows.Forms.ToolStripMenuItem();
            ToolStripMenuItem_CalcMenus = new System.Windows.Forms.ToolStripMenuItem();
            ToolStripMenuItem_Option = new System.Windows.Forms.ToolStripMenuItem();
            ToolStripMenuItem_OptionDisplay = new System.Windows.Forms.ToolStripMenuItem();
            ToolStripMenuItem_OptionPrint = new System.Windows.Forms.ToolStripMenuItem();
            ToolStripMenuItem_ToolBar = new System.Windows.Forms.ToolStripMenuItem();
            ToolStripMenuItem_Help = new System.Windows.Forms.ToolStripMenuItem();
            ToolStripMenuItem_DispHelp = new System.Windows.Forms.ToolStripMenuItem();
            toolStripSeparator6 = new System.Windows.Forms.ToolStripSeparator();
            ToolStripMenuItem_About = new System.Windows.Forms.ToolStripMenuItem();
            toolTip_Main = new System.Windows.Forms.ToolTip(components);
            toolStrip_Main = new System.Windows.Forms.ToolStrip();
            toolStripButton_NewFile = new System.Windows.Forms.ToolStripButton();
            toolStripButton_OpenFile = new System.Windows.Forms.ToolStripButton();
            toolStripButton_SaveFile = new System.Windows.Forms.ToolStripButton();
            toolStripSeparator7 = new System.Windows.Forms.ToolStripSeparator();
            toolStripButton_SelectFood = new System.Windows.Forms.ToolStripButton();
            toolStripButton_DeleteFood = new System.Windows.Forms.ToolStripButton();
            toolStripButton_InsertRow = new System.Windows.Forms.ToolStripButton();
            toolStripButton_Copy = new System.Windows.Forms.ToolStripButton();
            toolStripButton_Paste = new System.Windows.Forms.ToolStripButton();
            toolStripSeparator8 = new System.Windows.Forms.ToolStripSeparator();
            toolStripButton_NewName = new System.Windows.Forms.ToolStripButton();
            toolStripSeparator9 = new System.Windows.Forms.ToolStripSeparator();
            toolStripButton_AddCard = new System.Windows.Forms.ToolStripButton();
            toolStripButton_DeleteCard = new System.Windows.Forms.ToolStripButton();
            toolStripSeparator10 = new System.Windows.Forms.ToolStripSeparator();
            toolStripButton_CalcMenus = new System.Windows.Forms.ToolStripButton();
            toolStripSeparator11 = new System.Windows.Forms.ToolStripSeparator();
            toolStripButton_DispHelp = new System.Windows.Forms.ToolStripButton();
            statusStrip_Main = new System.Windows.Forms.StatusStrip();
            toolStripStatusLabel4 = new System.Windows.Forms.ToolStripStatusLabel();
            Status_MCount = new System.Windows.Forms.ToolStripStatusLabel();
            toolStripStatusLabel1 = new System.Windows.Forms.ToolStripStatusLabel();
            Status_FCount = new System.Windows.Forms.ToolStripStatusLabel();
            toolStripStatusLabel3 = new System.Windows.Forms.ToolStripStatusLabel();
            Status_TWeight = new System.Windows.Forms.ToolStripStatusLabel();
            toolStripStatusLabel2 = new System.Windows.Forms.ToolStripStatusLabel();
            tabControl_Main = new System.Windows.Forms.TabControl();
            saveFileDialog_Main = new System.Windows.Forms.SaveFileDialog();
            openFileDialog_Main = new System.Windows.Forms.OpenFileDialog();
            pageSetupDialog_Main = new System.Windows.Forms.PageSetupDialog();
            printDocument_Main = new System.Drawing.Printing.PrintDocument();
            contextMenu_Main = new System.Windows.Forms.ContextMenuStrip(components);
            contextMenu_SelectFood = new System.Windows.Forms.ToolStripMenuItem();
            contextMenu_DeleteFood = new System.Windows.Forms.ToolStripMenuItem();
            contextMenu_InsertRow = new System.Windows.Forms.ToolStripMenuItem();
            toolStripSeparator12 = new System.Windows.Forms.ToolStripSeparator();
            contextMenu_Copy = new System.Windows.Forms.ToolStripMenuItem();
            contextMenu_Paste = new System.Windows.Forms.ToolStripMenuItem();
            menuStrip_Main.SuspendLayout();
            toolStrip_Main.SuspendLayout();
            statusStrip_Main.SuspendLayout();
            contextMenu_Main.SuspendLayout();
            SuspendLayout();
            menuStrip_Main.Items.AddRange(new System.Windows.Forms.ToolStripItem[]
            {
                ToolStripMenuItem_File,
                ToolStripMenuItem_Edit,
                ToolStripMenuItem_Calc,
                ToolStripMenuItem_Option,
                ToolStripMenuItem_Help
            });
            menuStrip_Main.Location = new System.Drawing.Point(0, 0);
            menuStrip_Main.Name = "menuStrip_Main";
            menuStrip_Main.Padding = new System.Windows.Forms.Padding(7, 2, 0, 2);
            menuStrip_Main.Size = new System.Drawing.Size(884, 24);
            menuStrip_Main.TabIndex = 0;
            menuStrip_Main.Text = "menuStrip1";
            ToolStripMenuItem_File.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[]
            {
                ToolStripMenuItem_NewFile,
                ToolStripMenuItem_OpenFile,
                ToolStripMenuItem_CloseFile,
                toolStripSeparator1,
                ToolStripMenuItem_SaveFile,
                ToolStripMenuItem_SaveAsFile,
                toolStripSeparator2,
                ToolStripMenuItem_Quit
            });
            ToolStripMenuItem_File.Name = "ToolStripMenuItem_File";
            ToolStripMenuItem_File.Size = new System.Drawing.Size(67, 20);
            ToolStripMenuItem_File.Text = "ファイル(&F)";
            ToolStripMenuItem_NewFile.Image = (System.Drawing.Image)componentResourceManager.GetObject("ToolStripMenuItem_NewFile.Image");
            ToolStripMenuItem_NewFile.Name = "ToolStripMenuItem_NewFile";
            ToolStripMenuItem_NewFile.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.N;
            ToolStripMenuItem_NewFile.Size = new System.Drawing.Size(186, 22);
            ToolStripMenuItem_NewFile.Text = "新規作成(&N)";
            ToolStripMenuItem_NewFile.Click += ToolStripMenuItem_NewFile_Click;
            ToolStripMenuItem_OpenFile.Image = (System.Drawing.Image)componentResourceManager.GetObject("ToolStripMenuItem_OpenFile.Image");
            ToolStripMenuItem_OpenFile.Name = "ToolStripMenuItem_OpenFile";
            ToolStripMenuItem_OpenFile.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.O;
            ToolStripMenuItem_OpenFile.Size = new System.Drawing.Size(186, 22);
            ToolStripMenuItem_OpenFile.Text = "開く(&O)...";
            ToolStripMenuItem_OpenFile.Click += ToolStripMenuItem_OpenFile_Click;
            ToolStripMenuItem_CloseFile.Name = "ToolStripMenuItem_CloseFile";
            ToolStripMenuItem_CloseFile.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.X;
            ToolStripMenuItem_CloseFile.Size = new System.Drawing.Size(186, 22);
            ToolStripMenuItem_CloseFile.Text = "閉じる(&c)";
            ToolStripMenuItem_CloseFile.Click += ToolStripMenuItem_CloseFile_Click;
            toolStripSeparator1.Name = "toolStripSeparator1";
            toolStripSeparator1.Size = new System.Drawing.Size(183, 6);
            ToolStripMenuItem_SaveFile.Image = (System.Drawing.Image)componentResourceManager.GetObject("ToolStripMenuItem_SaveFile.Image");
            ToolStripMenuItem_SaveFile.Name = "ToolStripMenuItem_SaveFile";
            ToolStripMenuItem_SaveFile.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.S;
            ToolStripMenuItem_SaveFile.Size = new System.Drawing.Size(186, 22);
            ToolStripMenuItem_SaveFile.Text = "上書き保存(&S)";
            ToolStripMenuItem_SaveFile.Click += ToolStripMenuItem_SaveFile_Click;
            ToolStripMenuItem_SaveAsFile.Name = "ToolStripMenuItem_SaveAsFile";
            ToolStripMenuItem_SaveAsFile.Size = new System.Drawing.Size(186, 22);
            ToolStripMenuItem_SaveAsFile.Text = "名前を付けて保存(&A)...";
            ToolStripMenuItem_SaveAsFile.Click += ToolStripMenuItem_SaveAsFile_Click;
            toolStripSeparator2.Name = "toolStripSeparator2";
            toolStripSeparator2.Size = new System.Drawing.Size(183, 6);
            ToolStripMenuItem_Quit.Name = "ToolStripMenuItem_Quit";
            ToolStripMenuItem_Quit.Size = new System.Drawing.Size(186, 22);
            ToolStripMenuItem_Quit.Text = "終了(&X)";
            ToolStripMenuItem_Quit.Click += ToolStripMenuItem_Quit_Click;
            ToolStripMenuItem_Edit.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[]
            {
                ToolStripMenuItem_SelectFood,
                ToolStripMenuItem_DeleteFood,
                ToolStripMenuItem_InsertRow,
                toolStripSeparator3,
                ToolStripMenuItem_Copy,
                ToolStripMenuItem_Paste,
                ToolStripMenuItem_SelectAll,
                ToolStripMenuItem_DeleteAll,
                toolStripSeparator4,
                ToolStripMenuItem_NewName,
                toolStripSeparator5,
                ToolStripMenuItem_AddCard,
                ToolStripMenuItem_DeleteCard
            });
            ToolStripMenuItem_Edit.Name = "ToolStripMenuItem_Edit";
            ToolStripMenuItem_Edit.Size = new System.Drawing.Size(57, 20);
            ToolStripMenuItem_Edit.Text = "編集(&E)";
            ToolStripMenuItem_SelectFood.Image = (System.Drawing.Image)componentResourceManager.GetObject("ToolStripMenuItem_SelectFood.Image");
            ToolStripMenuItem_SelectFood.Name = "ToolStripMenuItem_SelectFood";
            ToolStripMenuItem_SelectFood.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.F;
            ToolStripMenuItem_SelectFood.Size = new System.Drawing.Size(221, 22);
            ToolStripMenuItem_SelectFood.Text = "食材選択(&S)";
            ToolStripMenuItem_SelectFood.Click += ToolStripMenuItem_SelectFood_Click;
            ToolStripMenuItem_DeleteFood.Image = (System.Drawing.Image)componentResourceManager.GetObject("ToolStripMenuItem_DeleteFood.Image");
            ToolStripMenuItem_DeleteFood.Name = "ToolStripMenuItem_DeleteFood";
            ToolStripMenuItem_DeleteFood.ShortcutKeys = System.Windows.Forms.Keys.Shift | System.Windows.Forms.Keys.Delete;
            ToolStripMenuItem_DeleteFood.Size = new System.Drawing.Size(221, 22);
            ToolStripMenuItem_DeleteFood.Text = "食材削除(&D)...";
            ToolStripMenuItem_DeleteFood.Click += ToolStripMenuItem_DeleteFood_Click;
            ToolStripMenuItem_InsertRow.Image = (System.Drawing.Image)componentResourceManager.GetObject("ToolStripMenuItem_InsertRow.Image");
            ToolStripMenuItem_InsertRow.Name = "ToolStripMenuItem_InsertRow";
            ToolStripMenuItem_InsertRow.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.I;
            ToolStripMenuItem_InsertRow.Size = new System.Drawing.Size(221, 22);
            ToolStripMenuItem_InsertRow.Text = "行挿入(&I)";
            ToolStripMenuItem_InsertRow.Click += ToolStripMenuItem_InsertRow_Click;
            toolStripSeparator3.Name = "toolStripSeparator3";
            toolStripSeparator3.Size = new System.Drawing.Size(218, 6);
            ToolStripMenuItem_Copy.Image = (System.Drawing.Image)componentResourceManager.GetObject("ToolStripMenuItem_Copy.Image");
            ToolStripMenuItem_Copy.Name = "ToolStripMenuItem_Copy";
            ToolStripMenuItem_Copy.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.C;
            ToolStripMenuItem_Copy.Size = new System.Drawing.Size(221, 22);
            ToolStripMenuItem_Copy.Text = "コピー(&C)";
            ToolStripMenuItem_Copy.Click += ToolStripMenuItem_Copy_Click;
            ToolStripMenuItem_Paste.Image = (System.Drawing.Image)componentResourceManager.GetObject("ToolStripMenuItem_Paste.Image");
            ToolStripMenuItem_Paste.Name = "ToolStripMenuItem_Paste";
            ToolStripMenuItem_Paste.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.V;
            ToolStripMenuItem_Paste.Size = new System.Drawing.Size(221, 22);
            ToolStripMenuItem_Paste.Text = "貼り付け(&P)";
            ToolStripMenuItem_Paste.Click += ToolStripMenuItem_Paste_Click;
            ToolStripMenuItem_SelectAll.Name = "ToolStripMenuItem_SelectAll";
            ToolStripMenuItem_SelectAll.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.A;
            ToolStripMenuItem_SelectAll.Size = new System.Drawing.Size(221, 22);
            ToolStripMenuItem_SelectAll.Text = "すべてを選択(&A)";
            ToolStripMenuItem_SelectAll.Click += ToolStripMenuItem_SelectAll_Click;
            ToolStripMenuItem_DeleteAll.Name = "ToolStripMenuItem_DeleteAll";
            ToolStripMenuItem_DeleteAll.Size = new System.Drawing.Size(221, 22);
            ToolStripMenuItem_DeleteAll.Text = "選択食材一括削除(&Z)...";
            ToolStripMenuItem_DeleteAll.Click += ToolStripMenuItem_DeleteAll_Click;
            toolStripSeparator4.Name = "toolStripSeparator4";
            toolStripSeparator4.Size = new System.Drawing.Size(218, 6);
            ToolStripMenuItem_NewName.Image = (System.Drawing.Image)componentResourceManager.GetObject("ToolStripMenuItem_NewName.Image");
            ToolStripMenuItem_NewName.Name = "ToolStripMenuItem_NewName";
            ToolStripMenuItem_NewName.Size = new System.Drawing.Size(221, 22);
            ToolStripMenuItem_NewName.Text = "献立名設定(&N)...";
            ToolStripMenuItem_NewName.Click += ToolStripMenuItem_NewName_Click;
            toolStripSeparator5.Name = "toolStripSeparator5";
            toolStripSeparator5.Size = new System.Drawing.Size(218, 6);
            ToolStripMenuItem_AddCard.Image = (System.Drawing.Image)componentResourceManager.GetObject("ToolStripMenuItem_AddCard.Image");
            ToolStripMenuItem_AddCard.Name = "ToolStripMenuItem_AddCard";
            ToolStripMenuItem_AddCard.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.W;
            ToolStripMenuItem_AddCard.Size = new System.Drawing.Size(221, 22);
            ToolStripMenuItem_AddCard.Text = "献立カード追加(&X)";
            ToolStripMenuItem_AddCard.Click += ToolStripMenuItem_AddCard_Click;
            ToolStripMenuItem_DeleteCard.Image = (System.Drawing.Image)componentResourceManager.GetObject("ToolStripMenuItem_DeleteCard.Image");
            ToolStripMenuItem_DeleteCard.Name = "ToolStripMenuItem_DeleteCard";
            ToolStripMenuItem_DeleteCard.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.Delete;
            ToolStripMenuItem_DeleteCard.Size = new System.Drawing.Size(221, 22);
            ToolStripMenuItem_DeleteCard.Text = "献立カード削除(&Y)...";
            ToolStripMenuItem_DeleteCard.Click += ToolStripMenuItem_DeleteCard_Click;
            ToolStripMenuItem_Calc.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[]
            {
                ToolStripMenuItem_CalcMenus
            });
            ToolStripMenuItem_Calc.Name = "ToolStripMenuItem_Calc";
            ToolStripMenuItem_Calc.Size = new System.Drawing.Size(88, 20);
            ToolStripMenuItem_Calc.Text = "計算･印刷(&C)";
            ToolStripMenuItem_CalcMenus.Image = (System.Drawing.Image)componentResourceManager.GetObject("ToolStripMenuItem_CalcMenus.Image");
            ToolStripMenuItem_CalcMenus.Name = "ToolStripMenuItem_CalcMenus";
            ToolStripMenuItem_CalcMenus.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.T;
            ToolStripMenuItem_CalcMenus.Size = new System.Drawing.Size(224, 22);
            ToolStripMenuItem_CalcMenus.Text = "献立の計算･印刷(&T)...";
            ToolStripMenuItem_CalcMenus.Click += ToolStripMenuItem_CalcMenus_Click;
            ToolStripMenuItem_Option.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[]
            {
                ToolStripMenuItem_OptionDisplay,
                ToolStripMenuItem_OptionPrint,
                ToolStripMenuItem_ToolBar
            });
            ToolStripMenuItem_Option.Name = "ToolStripMenuItem_Option";
            ToolStripMenuItem_Option.Size = new System.Drawing.Size(60, 20);
            ToolStripMenuItem_Option.Text = "設定(&O)";
            ToolStripMenuItem_OptionDisplay.Name = "ToolStripMenuItem_OptionDisplay";
            ToolStripMenuItem_OptionDisplay.Size = new System.Drawing.Size(157, 22);
            ToolStripMenuItem_OptionDisplay.Text = "表示設定(&D)...";
            ToolStripMenuItem_OptionDisplay.Click += ToolStripMenuItem_OptionDisplay_Click;
            ToolStripMenuItem_OptionPrint.Name = "ToolStripMenuItem_OptionPrint";
            ToolStripMenuItem_OptionPrint.Size = new System.Drawing.Size(157, 22);
            ToolStripMenuItem_OptionPrint.Text = "印刷設定(&P)...";
            ToolStripMenuItem_OptionPrint.Click += ToolStripMenuItem_OptionPrint_Click;
            ToolStripMenuItem_ToolBar.Checked = true;
            ToolStripMenuItem_ToolBar.CheckState = System.Windows.Forms.CheckState.Checked;
            ToolStripMenuItem_ToolBar.Name = "ToolStripMenuItem_ToolBar";
            ToolStripMenuItem_ToolBar.Size = new System.Drawing.Size(157, 22);
            ToolStripMenuItem_ToolBar.Text = "ツールバー表示(&T)";
            ToolStripMenuItem_ToolBar.Click += ToolStripMenuItem_ToolBar_Click;
            ToolStripMenuItem_Help.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[]
            {
                ToolStripMenuItem_DispHelp,
                toolStripSeparator6,
                ToolStripMenuItem_About
            });
            ToolStripMenuItem_Help.Name = "ToolStripMenuItem_Help";
            ToolStripMenuItem_Help.Size = new System.Drawing.Size(65, 20);
            ToolStripMenuItem_Help.Text = "ヘルプ(&H)";
            ToolStripMenuItem_DispHelp.Image = (System.Drawing.Image)componentResourceManager.GetObject("ToolStripMenuItem_DispHelp.Image");
            ToolStripMenuItem_DispHelp.Name = "ToolStripMenuItem_DispHelp";
            ToolStripMenuItem_DispHelp.Size = new System.Drawing.Size(174, 22);
            ToolStripMenuItem_DispHelp.Text = "ヘルプの表示(&V)";
            ToolStripMenuItem_DispHelp.Click += ToolStripMenuItem_DispHelp_Click;
            toolStripSeparator6.Name = "toolStripSeparator6";
            toolStripSeparator6.Size = new System.Drawing.Size(171, 6);
            ToolStripMenuItem_About.Name = "ToolStripMenuItem_About";
            ToolStripMenuItem_About.Size = new System.Drawing.Size(174, 22);
            ToolStripMenuItem_About.Text = "APPRONについて(&A)";
            ToolStripMenuItem_About.Click += ToolStripMenuItem_About_Click;
            toolStrip_Main.Items.AddRange(new System.Windows.Forms.ToolStripItem[]
            {
                toolStripButton_NewFile,
                toolStripButton_OpenFile,
                toolStripButton_SaveFile,
                toolStripSeparator7,
                toolStripButton_SelectFood,
                toolStripButton_DeleteFood,
                toolStripButton_InsertRow,
                toolStripButton_Copy,
                toolStripButton_Paste,
                toolStripSeparator8,
                toolStripButton_NewName,
                toolStripSeparator9,
                toolStripButton_AddCard,
                toolStripButton_DeleteCard,
                toolStripSeparator10,
                toolStripButton_CalcMenus,
                toolStripSeparator11,
                toolStripButton_DispHelp
            });
            toolStrip_Main.Location = new System.Drawing.Point(0, 24);
            toolStrip_Main.Name = "toolStrip_Main";
            toolStrip_Main.Size = new System.Drawing.Size(884, 25);
            toolStrip_Main.TabIndex = 1;
            toolStrip_Main.Text = "toolStrip1";
            toolStripButton_NewFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            toolStripButton_NewFile.Image = (System.Drawing.Image)componentResourceManager.GetObject("toolStripButton_NewFile.Image");
            toolStripButton_NewFile.ImageTransparentColor = System.Drawing.Color.Magenta;
            toolStripButton_NewFile.Name = "toolStripButton_NewFile";
            toolStripButton_NewFile.Size = new System.Drawing.Size(23, 22);
            toolStripButton_NewFile.Text = "新規作成";
            toolStripButton_NewFile.Click += ToolStripButton_NewFile_Click;
            toolStripButton_OpenFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            toolStripButton_OpenFile.Image = (System.Drawing.Image)componentResourceManager.GetObject("toolStripButton_OpenFile.Image");
            toolStripButton_OpenFile.ImageTransparentColor = System.Drawing.Color.Magenta;
            toolStripButton_OpenFile.Name = "toolStripButton_OpenFile";
            toolStripButton_OpenFile.Size = new System.Drawing.Size(23, 22);
            toolStripButton_OpenFile.Text = "開く";
            toolStripButton_OpenFile.Click += ToolStripButton_OpenFile_Click;
            toolStripButton_SaveFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            toolStripButton_SaveFile.Image = (System.Drawing.Image)componentResourceManager.GetObject("toolStripButton_SaveFile.Image");
            toolStripButton_SaveFile.ImageTransparentColor = System.Drawing.Color.Magenta;
            toolStripButton_SaveFile.Name = "toolStripButton_SaveFile";
            toolStripButton_SaveFile.Size = new System.Drawing.Size(23, 22);
            toolStripButton_SaveFile.Text = "保存";
            toolStripButton_SaveFile.Click += ToolStripButton_SaveFile_Click;
            toolStripSeparator7.Name = "toolStripSeparator7";
            toolStripSeparator7.Size = new System.Drawing.Size(6, 25);
            toolStripButton_SelectFood.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            toolStripButton_SelectFood.Image = (System.Drawing.Image)componentResourceManager.GetObject("toolStripButton_SelectFood.Image");
            toolStripButton_SelectFood.ImageTransparentColor = System.Drawing.Color.Magenta;
            toolStripButton_SelectFood.Name = "toolStripButton_SelectFood";
            toolStripButton_SelectFood.Size = new System.Drawing.Size(23, 22);
            toolStripButton_SelectFood.Text = "食材選択";
            toolStripButton_SelectFood.Click += ToolStripButton_SelectFood_Click;
            toolStripButton_DeleteFood.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            toolStripButton_DeleteFood.Image = (System.Drawing.Image)componentResourceManager.GetObject("toolStripButton_DeleteFood.Image");
            toolStripButton_DeleteFood.ImageTransparentColor = System.Drawing.Color.Magenta;
            toolStripButton_DeleteFood.Name = "toolStripButton_DeleteFood";
            toolStripButton_DeleteFood.Size = new System.Drawing.Size(23, 22);
            toolStripButton_DeleteFood.Text = "食材削除";
            toolStripButton_DeleteFood.Click += ToolStripButton_DeleteFood_Click;
            toolStripButton_InsertRow.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            toolStripButton_InsertRow.Image = (System.Drawing.Image)componentResourceManager.GetObject("toolStripButton_InsertRow.Image");
            toolStripButton_InsertRow.ImageTransparentColor = System.Drawing.Color.Magenta;
            toolStripButton_InsertRow.Name = "toolStripButton_InsertRow";
            toolStripButton_InsertRow.Size = new System.Drawing.Size(23, 22);
            toolStripButton_InsertRow.Text = "行挿入";
            toolStripButton_InsertRow.Click += ToolStripButton_InsertRow_Click;
            toolStripButton_Copy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            toolStripButton_Copy.Image = (System.Drawing.Image)componentResourceManager.GetObject("toolStripButton_Copy.Image");
            toolStripButton_Copy.ImageTransparentColor = System.Drawing.Color.Magenta;
            toolStripButton_Copy.Name = "toolStripButton_Copy";
            toolStripButton_Copy.Size = new System.Drawing.Size(23, 22);
            toolStripButton_Copy.Text = "コピー";
            toolStripButton_Copy.Click += ToolStripButton_Copy_Click;
            toolStripButton_Paste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            toolStripButton_Paste.Image = (System.Drawing.Image)componentResourceManager.GetObject("toolStripButton_Paste.Image");
            toolStripButton_Paste.ImageTransparentColor = System.Drawing.Color.Magenta;
            toolStripButton_Paste.Name = "toolStripButton_Paste";
            toolStripButton_Paste.Size = new System.Drawing.Size(23, 22);
            toolStripButton_Paste.Text = "ペースト";
            toolStripButton_Paste.Click += ToolStripButton_Paste_Click;
            toolStripSeparator8.Name = "toolStripSeparator8";
            toolStripSeparator8.Size = new System.Drawing.Size(6, 25);
            toolStripButton_NewName.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            toolStripButton_NewName.Image = (System.Drawing.Image)componentResourceManager.GetObject("toolStripButton_NewName.Image");
            toolStripButton_NewName.ImageTransparentColor = System.Drawing.Color.Magenta;
            toolStripButton_NewName.Name = "toolStripButton_NewName";
            toolStripButton_NewName.Size = new System.Drawing.Size(23, 22);
            toolStripButton_NewName.Text = "献立名設定";
            toolStripButton_NewName.Click += ToolStripButton_NewName_Click;
            toolStripSeparator9.Name = "toolStripSeparator9";
            toolStripSeparator9.Size = new System.Drawing.Size(6, 25);
            toolStripButton_AddCard.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            toolStripButton_AddCard.Image = (System.Drawing.Image)componentResourceManager.GetObject("toolStripButton_AddCard.Image");
            toolStripButton_AddCard.ImageTransparentColor = System.Drawing.Color.Magenta;
            toolStripButton_AddCard.Name = "toolStripButton_AddCard";
            toolStripButton_AddCard.Size = new System.Drawing.Size(23, 22);
            toolStripButton_AddCard.Text = "献立カード追加";
            toolStripButton_AddCard.Click += ToolStripButton_AddCard_Click;
            toolStripButton_DeleteCard.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            toolStripButton_DeleteCard.Image = (System.Drawing.Image)componentResourceManager.GetObject("toolStripButton_DeleteCard.Image");
            toolStripButton_DeleteCard.ImageTransparentColor = System.Drawing.Color.Magenta;
            toolStripButton_DeleteCard.Name = "toolStripButton_DeleteCard";
            toolStripButton_DeleteCard.Size = new System.Drawing.Size(23, 22);
            toolStripButton_DeleteCard.Text = "献立カード削除";
            toolStripButton_DeleteCard.Click += ToolStripButton_DeleteCard_Click;
            toolStripSeparator10.Name = "toolStripSeparator10";
            toolStripSeparator10.Size = new System.Drawing.Size(6, 25);
            toolStripButton_CalcMenus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            toolStripButton_CalcMenus.Image = (System.Drawing.Image)componentResourceManager.GetObject("toolStripButton_CalcMenus.Image");
            toolStripButton_CalcMenus.ImageTransparentColor = System.Drawing.Color.Magenta;
            toolStripButton_CalcMenus.Name = "toolStripButton_CalcMenus";
            toolStripButton_CalcMenus.Size = new System.Drawing.Size(23, 22);
            toolStripButton_CalcMenus.Text = "献立の計算･印刷";
            toolStripButton_CalcMenus.Click += ToolStripButton_CalcMenus_Click;
            toolStripSeparator11.Name = "toolStripSeparator11";
            toolStripSeparator11.Size = new System.Drawing.Size(6, 25);
            toolStripButton_DispHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            toolStripButton_DispHelp.Image = (System.Drawing.Image)componentResourceManager.GetObject("toolStripButton_DispHelp.Image");
            toolStripButton_DispHelp.ImageTransparentColor = System.Drawing.Color.Magenta;
            toolStripButton_DispHelp.Name = "toolStripButton_DispHelp";
            toolStripButton_DispHelp.Size = new System.Drawing.Size(23, 22);
            toolStripButton_DispHelp.Text = "ヘルプの表示";
            toolStripButton_DispHelp.Click += ToolStripButton_DispHelp_Click;
            statusStrip_Main.Items.AddRange(new System.Windows.Forms.ToolStripItem[]
            {
                toolStripStatusLabel4,
                Status_MCount,
                toolStripStatusLabel1,
                Status_FCount,
                toolStripStatusLabel3,
                Status_TWeight,
                toolStripStatusLabel2
            });
            statusStrip_Main.Location = new System.Drawing.Point(0, 560);
            statusStrip_Main.Name = "statusStrip_Main";
            statusStrip_Main.Padding = new System.Windows.Forms.Padding(1, 0, 16, 0);
            statusStrip_Main.Size = new System.Drawing.Size(884, 22);
            statusStrip_Main.TabIndex = 2;
            statusStrip_Main.Text = "statusStrip1";
            toolStripStatusLabel4.Name = "toolStripStatusLabel4";
            toolStripStatusLabel4.Size = new System.Drawing.Size(49, 17);
            toolStripStatusLabel4.Text = "献立数: ";
            toolStripStatusLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            Status_MCount.Name = "Status_MCount";
            Status_MCount.Size = new System.Drawing.Size(13, 17);
            Status_MCount.Text = "0";
            toolStripStatusLabel1.Name = "toolStripStatusLabel1";
            toolStripStatusLabel1.Size = new System.Drawing.Size(73, 17);
            toolStripStatusLabel1.Text = "\u3000総食品数: ";
            Status_FCount.Name = "Status_FCount";
            Status_FCount.Size = new System.Drawing.Size(13, 17);
            Status_FCount.Text = "0";
            toolStripStatusLabel3.Name = "toolStripStatusLabel3";
            toolStripStatusLabel3.Size = new System.Drawing.Size(61, 17);
            toolStripStatusLabel3.Text = "\u3000総重量: ";
            Status_TWeight.Name = "Status_TWeight";
            Status_TWeight.Size = new System.Drawing.Size(13, 17);
            Status_TWeight.Text = "0";
            toolStripStatusLabel2.Name = "toolStripStatusLabel2";
            toolStripStatusLabel2.Size = new System.Drawing.Size(17, 17);
            toolStripStatusLabel2.Text = " g";
            tabControl_Main.Alignment = System.Windows.Forms.TabAlignment.Bottom;
            tabControl_Main.Dock = System.Windows.Forms.DockStyle.Fill;
            tabControl_Main.Font = new System.Drawing.Font("Yu Gothic UI", 9f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            tabControl_Main.Location = new System.Drawing.Point(0, 49);
            tabControl_Main.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            tabControl_Main.Name = "tabControl_Main";
            tabControl_Main.SelectedIndex = 0;
            tabControl_Main.Size = new System.Drawing.Size(884, 511);
            tabControl_Main.TabIndex = 3;
            tabControl_Main.DoubleClick += TabControl_Main_DoubleClick;
            saveFileDialog_Main.FileName = "新規献立";
            saveFileDialog_Main.Filter = "メニューファイル|*.amn|すべてのファイル|*.*";
            saveFileDialog_Main.RestoreDirectory = true;
            saveFileDialog_Main.Title = "保存先のファイルを指定してください。";
            openFileDialog_Main.Filter = "メニューファイル|*.amn|すべてのファイル|*.*";
            openFileDialog_Main.RestoreDirectory = true;
            openFileDialog_Main.Title = "開くファイルを選択してください";
            contextMenu_Main.Items.AddRange(new System.Windows.Forms.ToolStripItem[]
            {
                contextMenu_SelectFood,
                contextMenu_DeleteFood,
                contextMenu_InsertRow,
                toolStripSeparator12,
                contextMenu_Copy,
                contextMenu_Paste
            });
            contextMenu_Main.Name = "contextMenu_Main";
            contextMenu_Main.Size = new System.Drawing.Size(195, 120);
            contextMenu_SelectFood.Image = (System.Drawing.Image)componentResourceManager.GetObject("contextMenu_SelectFood.Image");
            contextMenu_SelectFood.Name = "contextMenu_SelectFood";
            contextMenu_SelectFood.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.F;
            contextMenu_SelectFood.Size = new System.Drawing.Size(194, 22);
            contextMenu_SelectFood.Text = "食材選択(&S)";
            contextMenu_SelectFood.Click += ContextMenu_SelectFood_Click;
            contextMenu_DeleteFood.Image = (System.Drawing.Image)componentResourceManager.GetObject("contextMenu_DeleteFood.Image");
            contextMenu_DeleteFood.Name = "contextMenu_DeleteFood";
            contextMenu_DeleteFood.ShortcutKeys = System.Windows.Forms.Keys.Shift | System.Windows.Forms.Keys.Delete;
            contextMenu_DeleteFood.Size = new System.Drawing.Size(194, 22);
            contextMenu_DeleteFood.Text = "食材削除(&D)";
            contextMenu_DeleteFood.Click += ContextMenu_DeleteFood_Click;
            contextMenu_InsertRow.Image = (System.Drawing.Image)componentResourceManager.GetObject("contextMenu_InsertRow.Image");
            contextMenu_InsertRow.Name = "contextMenu_InsertRow";
            contextMenu_InsertRow.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.I;
            contextMenu_InsertRow.Size = new System.Drawing.Size(194, 22);
            contextMenu_InsertRow.Text = "行挿入(&I)";
            contextMenu_InsertRow.Click += ContextMenu_InsertRow_Click;
            toolStripSeparator12.Name = "toolStripSeparator12";
            toolStripSeparator12.Size = new System.Drawing.Size(191, 6);
            contextMenu_Copy.Image = (System.Drawing.Image)componentResourceManager.GetObject("contextMenu_Copy.Image");
            contextMenu_Copy.Name = "contextMenu_Copy";
            contextMenu_Copy.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.C;
            contextMenu_Copy.Size = new System.Drawing.Size(194, 22);
            contextMenu_Copy.Text = "コピー(&C)";
            contextMenu_Copy.Click += ContextMenu_Copy_Click;
            contextMenu_Paste.Image = (System.Drawing.Image)componentResourceManager.GetObject("contextMenu_Paste.Image");
            contextMenu_Paste.Name = "contextMenu_Paste";
            contextMenu_Paste.ShortcutKeys = System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.V;
            contextMenu_Paste.Size = new System.Drawing.Size(194, 22);
            contextMenu_Paste.Text = "貼り付け(&P)";
            contextMenu_Paste.Click += ContextMenu_Paste_Click;
            AutoScaleDimensions = new System.Drawing.SizeF(7f, 15f);
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            BackColor = System.Drawing.Color.WhiteSmoke;
            ClientSize = new System.Drawing.Size(884, 582);
            Controls.Add(tabControl_Main);
            Controls.Add(statusStrip_Main);
            Controls.Add(toolStrip_Main);
            Controls.Add(menuStrip_Main);
            Font = new System.Drawing.Font("Yu Gothic UI", 9f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            Icon = (System.Drawing.Icon)componentResourceManager.GetObject("$this.Icon");
            Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            Name = "Form_Main";
            Text = "APPRON Ver.7.0";
            FormClosing += Form_Main_FormClosing;
            Load += Form_Main_Load;
            menuStrip_Main.ResumeLayout(false);
            menuStrip_Main.PerformLayout();
            toolStrip_Main.ResumeLayout(false);
            toolStrip_Main.PerformLayout();
            statusStrip_Main.ResumeLayout(false);
            statusStrip_Main.PerformLayout();
            contextMenu_Main.ResumeLayout(false);
            ResumeLayout(false);
            PerformLayout();
        }

        /// <summary>
        /// Holds the result of the last save attempt. FormClosing and CloseFile read it right after
        /// calling the save handler, to decide whether to go on.
        /// </summary>
        private bool return_flag;

        /// <summary>
        /// Refers to the thread running the wait dialog. It is null whenever no load is in
        /// progress.
        /// </summary>
        private Thread thread;

        private System.ComponentModel.IContainer components;

        private MenuStrip menuStrip_Main;

        private ToolStripMenuItem ToolStripMenuItem_File;

        private ToolTip toolTip_Main;

        private ToolStrip toolStrip_Main;

        private StatusStrip statusStrip_Main;

        private ToolStripStatusLabel toolStripStatusLabel1;

        /// <summary>
        /// Each page is one menu card whose first child control is its DataGridView.
        /// </summary>
        private TabControl tabControl_Main;

        private ToolStripMenuItem ToolStripMenuItem_Edit;

        private ToolStripMenuItem ToolStripMenuItem_Calc;

        private ToolStripMenuItem ToolStripMenuItem_Option;

        private ToolStripMenuItem ToolStripMenuItem_Help;

        private ToolStripMenuItem ToolStripMenuItem_NewFile;

        private ToolStripMenuItem ToolStripMenuItem_OpenFile;

        private ToolStripMenuItem ToolStripMenuItem_CloseFile;

        private ToolStripSeparator toolStripSeparator1;

        private ToolStripMenuItem ToolStripMenuItem_SaveFile;

        private ToolStripMenuItem ToolStripMenuItem_SaveAsFile;

        private ToolStripSeparator toolStripSeparator2;

        private ToolStripMenuItem ToolStripMenuItem_Quit;

        private ToolStripMenuItem ToolStripMenuItem_SelectFood;

        private ToolStripMenuItem ToolStripMenuItem_DeleteFood;

        private ToolStripMenuItem ToolStripMenuItem_InsertRow;

        private ToolStripSeparator toolStripSeparator3;

        private ToolStripMenuItem ToolStripMenuItem_Copy;

        private ToolStripMenuItem ToolStripMenuItem_Paste;

        private ToolStripMenuItem ToolStripMenuItem_SelectAll;

        private ToolStripMenuItem ToolStripMenuItem_DeleteAll;

        private ToolStripSeparator toolStripSeparator4;

        private ToolStripMenuItem ToolStripMenuItem_NewName;

        private ToolStripSeparator toolStripSeparator5;

        private ToolStripMenuItem ToolStripMenuItem_AddCard;

        private ToolStripMenuItem ToolStripMenuItem_DeleteCard;

        private ToolStripMenuItem ToolStripMenuItem_CalcMenus;

        private ToolStripMenuItem ToolStripMenuItem_OptionDisplay;

        private ToolStripMenuItem ToolStripMenuItem_OptionPrint;

        private ToolStripMenuItem ToolStripMenuItem_ToolBar;

        private ToolStripMenuItem ToolStripMenuItem_DispHelp;

        private ToolStripSeparator toolStripSeparator6;

        private ToolStripMenuItem ToolStripMenuItem_About;

        private ToolStripButton toolStripButton_NewFile;

        private ToolStripButton toolStripButton_OpenFile;

        private ToolStripSeparator toolStripSeparator7;

        private ToolStripButton toolStripButton_SelectFood;

        private ToolStripButton toolStripButton_DeleteFood;

        private ToolStripButton toolStripButton_InsertRow;

        private ToolStripButton toolStripButton_Copy;

        private ToolStripButton toolStripButton_Paste;

        private ToolStripSeparator toolStripSeparator8;

        private ToolStripButton toolStripButton_NewName;

        private ToolStripSeparator toolStripSeparator9;

        private ToolStripButton toolStripButton_AddCard;

        private ToolStripButton toolStripButton_DeleteCard;

        private ToolStripSeparator toolStripSeparator10;

        private ToolStripButton toolStripButton_CalcMenus;

        private ToolStripSeparator toolStripSeparator11;

        private ToolStripButton toolStripButton_DispHelp;

        private ToolStripButton toolStripButton_SaveFile;

        private ToolStripStatusLabel Status_TWeight;

        private ToolStripStatusLabel toolStripStatusLabel3;

        private ToolStripStatusLabel toolStripStatusLabel4;

        private ToolStripStatusLabel Status_MCount;

        private ToolStripStatusLabel Status_FCount;

        private ToolStripStatusLabel toolStripStatusLabel2;

        private SaveFileDialog saveFileDialog_Main;

        private OpenFileDialog openFileDialog_Main;

        private PageSetupDialog pageSetupDialog_Main;

        private PrintDocument printDocument_Main;

        /// <summary>
        /// This menu is not attached to any control here. It is handed out through
        /// Parameters.context.
        /// </summary>
        private ContextMenuStrip contextMenu_Main;

        private ToolStripMenuItem contextMenu_SelectFood;

        private ToolStripMenuItem contextMenu_DeleteFood;

        private ToolStripMenuItem contextMenu_InsertRow;

        private ToolStripSeparator toolStripSeparator12;

        private ToolStripMenuItem contextMenu_Copy;

        private ToolStripMenuItem contextMenu_Paste;
    }
}
