/*
 * Builds and drives the menu cards: each tab page holds one grid whose row 0 shows column totals,
 * whose middle rows hold foods and whose last row stays blank for the next entry. Typed food
 * numbers, nicknames and weights pass first through cell validation and then cell parsing, which
 * reads the food's fixed-size record from nutrients.dat, scales its per-100 values by the weight
 * and refreshes the totals and the status bar. Shared state lives in the static Parameters class:
 * hnd_flag switches the grid handlers off while code writes cells, nicnum carries the chosen food
 * from validation to parsing, and edit_flag marks unsaved changes. Cards are saved to and loaded
 * from a Shift_JIS comma-separated text file, and a message box helper centres its dialogs over an
 * owner window with a Windows CBT hook.
 */
using System;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;
using System.Windows.Forms;

namespace APPRON70
{
    /// <summary>
    /// Holds no fields of its own; every method works through Parameters, so separate instances,
    /// like the one OpenFilebyName creates, act on the same tabs and grids.
    /// </summary>
    internal class Programs
    {
        /// <summary>
        /// Adds one tab whose grid is set up as a menu card: row 0 is the read-only totals row and
        /// row 1 is the first empty entry row, which becomes the current cell.
        /// </summary>
        internal void MenuCard_Add(string name)
        {
            TabPage newpage = new TabPage() { Text = name };
            DataGridView dgrid = new DataGridView()
            {
                Dock = DockStyle.Fill,
                RowHeadersVisible = false,
                AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells,
                EnableHeadersVisualStyles = false,
                AllowUserToResizeRows = false,
                ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText,
                AllowUserToAddRows = false,
                EditMode = DataGridViewEditMode.EditOnKeystroke,
                BackgroundColor = System.Drawing.Color.WhiteSmoke
            };
            // One column per CComp entry: 0 is the food number, 1 the name, 2 the weight and the
            // rest are components; SetRow writes column j + 3 for each of the 171 Comp values, so
            // CComp needs at least 174 entries.
            dgrid.ColumnCount = Parameters.CComp.Count;
            dgrid.DefaultCellStyle.Font = new System.Drawing.Font("Yu Gothic UI", 9);
            dgrid.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
            dgrid.Columns[0].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter;
            dgrid.Columns[1].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft;
            // disp_flag carries one character per column, and only '1' shows that column, so it
            // must be at least as long as CComp; "110…" would show the number and name but hide
            // the weight.
            char[] show = Parameters.disp_flag.ToCharArray();
            for (int i = 0; i < dgrid.ColumnCount; ++i)
            {
                dgrid.Columns[i].HeaderText = Parameters.CComp[i].Name;
                dgrid.Columns[i].HeaderCell.ToolTipText = Parameters.CComp[i].Unit;
                dgrid.Columns[i].SortMode = DataGridViewColumnSortMode.NotSortable;
                // Only the number, name and weight columns take typing; component cells are filled
                // by SetRow.
                dgrid.Columns[i].ReadOnly = i >= 3;
                dgrid.Columns[i].Visible = show[i] == '1'; 
            }
            dgrid.ColumnHeadersDefaultCellStyle.BackColor = System.Drawing.Color.Linen;
            dgrid.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter;
            dgrid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing;
            dgrid.RowCount = 2;
            // Row 0 is the totals row: column 0 gets a full-width space, column 1 the label, and
            // SumUpdate rewrites columns 2 onward.
            dgrid[0, 0].Value = "　";
            dgrid[1, 0].Value = "【合　計】";
            dgrid[1, 0].Style.Alignment = DataGridViewContentAlignment.MiddleCenter;
            dgrid.Rows[0].ReadOnly = true;
            dgrid.Rows[0].DefaultCellStyle.BackColor = System.Drawing.Color.Ivory;
            // The three cell handlers return early while Parameters.hnd_flag is false, which
            // SetRow and SumUpdate use while they write cells.
            dgrid.CellEnter += new DataGridViewCellEventHandler(Dgrid_CellEnter);
            dgrid.CellValidating += new DataGridViewCellValidatingEventHandler(Dgrid_CellValidating);
            dgrid.CellParsing += new DataGridViewCellParsingEventHandler(Dgrid_CellParsing);
            dgrid.MouseClick += new MouseEventHandler(Dgrid_MouseClick);
            MonoGrid.Attach(dgrid);
            dgrid.CurrentCell = dgrid[0, 1];
            newpage.Controls.Add(dgrid);
            Parameters.tabC.Controls.Add(newpage);
            // Menu items that need an open card are enabled only when the first card appears.
            if (Parameters.tabC.TabCount == 1)
                MenuSwitch(true);
        }

        /// <summary>
        /// Works on the selected tab's grid and its current cell, not the cell under the pointer: a
        /// right click inside the current weight cell of a filled food row opens the calculator,
        /// and any other right click shows the shared context menu at the cursor.
        /// </summary>
        private void Dgrid_MouseClick(object sender, MouseEventArgs e)
        {
            //右ボタンを処理する
            if (e.Button != MouseButtons.Right) return;
            DataGridView dgrid = (DataGridView)Parameters.tabC.SelectedTab.Controls[0];
            // The cell rectangle and e.X/e.Y are both in the grid's client coordinates, so
            // Contains compares like with like.
            System.Drawing.Rectangle rectangle = dgrid.GetCellDisplayRectangle(dgrid.CurrentCell.ColumnIndex, dgrid.CurrentCell.RowIndex, false);
            System.Drawing.Point point = new System.Drawing.Point(e.X, e.Y);
            if (dgrid.CurrentCell.ColumnIndex == 2 && dgrid.CurrentCell.RowIndex != 0 && dgrid.CurrentCell.Value != null && rectangle.Contains(point)) //重量欄
            {
                Form_Calculator frm_Calculator = new Form_Calculator();
                frm_Calculator.ShowDialog();
                frm_Calculator.Dispose();
            }
            else
            {
                Parameters.context.Show(System.Windows.Forms.Cursor.Position);
            }
        }

        /// <summary>
        /// Sets the input method per column: switched off for the number and weight columns, where
        /// digits are typed, and Hiragana for the name column, where a nickname is typed; other
        /// columns leave it unchanged.
        /// </summary>
        private void Dgrid_CellEnter(object sender, DataGridViewCellEventArgs e)
        {
            if (!Parameters.hnd_flag) return;
            DataGridView dgrid = (DataGridView)sender;
            switch (e.ColumnIndex)
            {
                case 0: //食品番号
                    dgrid.ImeMode = ImeMode.Disable;
                    break;
                case 1: //食品名称
                    dgrid.ImeMode = ImeMode.Hiragana;
                    break;
                case 2: //重量
                    dgrid.ImeMode = ImeMode.Disable;
                    break;
            }
        }

        /// <summary>
        /// Checks typed text before it is committed, and only while a cell is in edit mode. A
        /// failed check calls CancelEdit, which drops the typed text and keeps the old value,
        /// instead of setting e.Cancel, so focus can still leave the cell.
        /// </summary>
        private void Dgrid_CellValidating(object sender, DataGridViewCellValidatingEventArgs e)
        {
            //食品名称チェック
            if (!Parameters.hnd_flag) return;
            DataGridView dgrid = (DataGridView)sender;
            if (!dgrid.IsCurrentCellInEditMode) return;
            switch (e.ColumnIndex)
            {
                case 0: //食品番号
                    if (IDToNum(e.FormattedValue.ToString()) <= -1)
                    {
                        MsgBox.Show(Parameters.frm_Main, "食品番号【" + e.FormattedValue.ToString() + "】は存在しません。", "食品番号入力", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                        dgrid.CancelEdit();
                        return;
                    }
                    break;
                case 1: //食品名称
                    // A null result means no such nickname. Numstr holds one or more 1-based
                    // record numbers separated by '/': "12" sets nicnum to 11, while "12/40" has
                    // two candidates and asks the user through Form_Nic.
                    string nicStr = NicToNumstr(e.FormattedValue.ToString());
                    if (nicStr is null)
                    {
                        MsgBox.Show(Parameters.frm_Main, "食品呼称【" + e.FormattedValue.ToString() + "】は登録されていません。", "食品呼称入力", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                        dgrid.CancelEdit();
                        return;
                    }
                    string[] nics = nicStr.Split('/');
                    if (nics.Length == 1)
                    {
                        // nicnum carries the record index to Dgrid_CellParsing, which runs after
                        // validation for the same edit.
                        Parameters.nicnum = int.Parse(nics[0]) - 1;
                        break;
                    }
                    Form_Nic frm_Nic = new Form_Nic()
                    {
                        Nics = nicStr
                    };
                    if (DialogResult.Cancel == frm_Nic.ShowDialog())
                    {
                        dgrid.CancelEdit();
                        return;
                    }
                    break;
                case 2: //重量
                    // A weight is accepted only in a row that already has a food number, and only
                    // if it parses as a double.
                    if (dgrid[0, e.RowIndex].Value is null)
                    {
                        dgrid.CancelEdit();
                        return;
                    }
                    double weight;
                    if (!double.TryParse(e.FormattedValue.ToString(), out weight))
                    {
                        dgrid.CancelEdit();
                        return;
                    }
                    break;
            }
        }

        /// <summary>
        /// Runs after Dgrid_CellValidating has accepted the text, so the lookups here are expected
        /// to succeed; it fills the row from the food record and then refreshes totals, the status
        /// bar and edit_flag.
        /// </summary>
        private void Dgrid_CellParsing(object sender, DataGridViewCellParsingEventArgs e)
        {
            //食品管理ファイルから食品情報を読み出す
            if (!Parameters.hnd_flag) return;
            DataGridView dgrid = (DataGridView)sender;
            double weight;
            FoodProperty OneFood;
            switch (e.ColumnIndex)
            {
                case 0: //食品番号
                    int FoodNum = IDToNum(e.Value.ToString());
                    if (FoodNum <= -1) return;
                    OneFood = GetOneFood(FoodNum);
                    // A row with no weight yet defaults to 100, so the components show the
                    // record's values unscaled.
                    weight = dgrid[2, e.RowIndex].Value is null ? 100 : double.Parse(dgrid[2, e.RowIndex].Value.ToString());
                    SetRow(dgrid, e.RowIndex, OneFood, weight);
                    // Filling the last row, the blank entry row, appends a new blank row so one
                    // always stays at the bottom.
                    if (e.RowIndex == dgrid.RowCount - 1) ++dgrid.RowCount;
                    break;
                case 1: //食品名称
                    if (NicToNumstr(e.Value.ToString()) is null) return;
                    // Uses the record index stored in nicnum during validation, and replaces the
                    // typed nickname with the food's own name through e.Value.
                    OneFood = GetOneFood(Parameters.nicnum);
                    weight = dgrid[2, e.RowIndex].Value is null ? 100 : double.Parse(dgrid[2, e.RowIndex].Value.ToString());
                    SetRow(dgrid, e.RowIndex, OneFood, weight);
                    if (e.RowIndex == dgrid.RowCount - 1) ++dgrid.RowCount;
                    e.Value = OneFood.Name;
                    e.ParsingApplied = true;
                    break;
                case 2: //重量
                    if (dgrid[0, e.RowIndex].Value is null) return;
                    // The weight is reformatted with grouping and one decimal, so "1234.56"
                    // becomes "1,234.6", and then the row is recomputed from the food named in
                    // column 0.
                    weight = double.Parse(e.Value.ToString());
                    e.Value = weight.ToString("##,##0.0");
                    e.ParsingApplied = true;
                    string ID = (string)dgrid[0, e.RowIndex].Value;
                    FoodNum = IDToNum(ID);
                    OneFood = GetOneFood(FoodNum);
                    SetRow(dgrid, e.RowIndex, OneFood, weight);
                    break;
            }
            // The early returns above skip these updates, so totals stay unchanged when a lookup
            // fails.
            SumUpdate(dgrid);
            StatusUpdate();
            Parameters.edit_flag = true;
        }

        /// <summary>
        /// nutrients.dat is a flat array of records laid out exactly like FoodProperty, so record
        /// num starts at num * size; for num 3 the read starts at 3 * size bytes. The bytes are
        /// copied to unmanaged memory, marshalled back into a struct, and the buffer is freed right
        /// after.
        /// </summary>
        internal FoodProperty GetOneFood(int num)
        {
            //BinロケーションからFoodPropertyへの変換
            int size = Marshal.SizeOf<FoodProperty>();
            byte[] bytes = new byte[size];
            using (FileStream sr = File.Open(Parameters.FileDir + "nutrients.dat", FileMode.Open, FileAccess.Read))
            {
                sr.Seek(num * size, SeekOrigin.Begin);
                sr.Read(bytes, 0, size);
            }
            IntPtr ip = Marshal.AllocHGlobal(size);
            Marshal.Copy(bytes, 0, ip, size);
            FoodProperty OneFood = (FoodProperty)Marshal.PtrToStructure(ip, typeof(FoodProperty));
            Marshal.FreeHGlobal(ip);
            return OneFood;
        }

        /// <summary>
        /// Places a food in the selected tab's grid: at the current row if that row has no food
        /// number yet, otherwise at the blank last row, keeping one blank row at the bottom. On a
        /// fresh card with RowCount 2, the first call fills row 1 and raises RowCount to 3.
        /// </summary>
        internal void SetOneFood(FoodProperty OneFood, double weight)
        {
            DataGridView dgrid = (DataGridView)Parameters.tabC.SelectedTab.Controls[0];
            //食品情報が未定義の場合はセットせず行追加
            if (OneFood.ID == null)
            {
                dgrid.RowCount += 1;
                dgrid.CurrentCell = dgrid[dgrid.CurrentCell.ColumnIndex, dgrid.RowCount - 1];
                return;
            }
            if (dgrid[0, dgrid.CurrentCell.RowIndex].Value is null)
            {
                if (dgrid.CurrentCell.RowIndex == dgrid.RowCount - 1)
                {
                    SetRow(dgrid, dgrid.CurrentCell.RowIndex, OneFood, weight);
                    ++dgrid.RowCount;
                    return;
                }
                else
                {
                    SetRow(dgrid, dgrid.CurrentCell.RowIndex, OneFood, weight);
                    return;
                }
            }
            else
            {
                // The current row already has a food, so the entry goes to the last row, which
                // this code keeps blank.
                dgrid.CurrentCell = dgrid[dgrid.CurrentCell.ColumnIndex, dgrid.RowCount - 1];
                SetRow(dgrid, dgrid.CurrentCell.RowIndex, OneFood, weight);
                ++dgrid.RowCount;
            }
        }

        /// <summary>
        /// Writes one food's number, name, formatted weight and scaled components into a row. Each
        /// component is stored per 100 of weight, so 2.5 at weight 150 becomes 3.75; a stored -1
        /// means no value and leaves the cell null, which SumUpdate skips.
        /// </summary>
        internal void SetRow(DataGridView dgrid, int row, FoodProperty OneFood, double weight)
        {
            // While hnd_flag is false the handlers return early, so writing these cells does not
            // re-run the lookups.
            Parameters.hnd_flag = false;
            dgrid[0, row].Value = OneFood.ID;
            dgrid[1, row].Value = OneFood.Name;
            dgrid[2, row].Value = weight.ToString(Parameters.val_fmt[Parameters.CComp[2].Float]);
            for (int j = 0; j < OneFood.Comp.Length; ++j)
            {
                dgrid[j + 3, row].Value = OneFood.Comp[j] == -1 ? null : ((OneFood.Comp[j] * weight) / 100).ToString(Parameters.val_fmt[Parameters.CComp[j + 3].Float]);
            }
            Parameters.hnd_flag = true;
        }

        /// <summary>
        /// Recomputes row 0 from the food rows, 1 through RowCount - 2, leaving out the blank last
        /// row; a column whose cells are all null gets a null total rather than zero. Weights
        /// "100.0" and "1,234.5" total 1334.5, since double.Parse accepts the grouping comma.
        /// </summary>
        internal void SumUpdate(DataGridView dgrid)
        {
            Parameters.hnd_flag = false;
            for (int i = 2; i < dgrid.ColumnCount; ++i)
            {
                double sum = 0;
                bool allnull = true;
                for (int j = 1; j < (dgrid.RowCount - 1); ++j)
                {
                    if (dgrid[i, j].Value is null) continue;
                    allnull = false;
                    sum += double.Parse((string)dgrid[i, j].Value);
                }
                dgrid[i, 0].Value = allnull ? null : sum.ToString(Parameters.val_fmt[Parameters.CComp[i].Float]);
            }
            Parameters.hnd_flag = true;
        }

        /// <summary>
        /// Refreshes three status bar items across all tabs: item 1 gets the card count, item 3 the
        /// number of rows with a food number, and item 5 the sum of every card's total weight from
        /// row 0.
        /// </summary>
        internal void StatusUpdate()
        {
            double weightsum = 0;
            int nonnull = 0;
            Parameters.ssC.Items[1].Text = Parameters.tabC.TabCount.ToString();
            for (int i = 0; i < Parameters.tabC.TabCount; ++i)
            {
                DataGridView dgrid = (DataGridView)Parameters.tabC.TabPages[i].Controls[0];
                if (!(dgrid[2, 0].Value is null)) weightsum += double.Parse((string)dgrid[2, 0].Value);
                for (int j = 1; j < dgrid.RowCount; ++j)
                {
                    if (dgrid[0, j].Value != null) ++nonnull;
                }
            }
            Parameters.ssC.Items[3].Text = nonnull.ToString();
            Parameters.ssC.Items[5].Text = weightsum.ToString("##,##0.0");
        }

        /// <summary>
        /// Closes the food and index forms only if they exist and are not already disposed.
        /// </summary>
        internal void Form_ifClose()
        {
            if (Parameters.frm_food != null && !Parameters.frm_food.IsDisposed)
                Parameters.frm_food.Close();
            if (Parameters.frm_Index != null && !Parameters.frm_Index.IsDisposed)
                Parameters.frm_Index.Close();
        }

        /// <summary>
        /// Enables or disables a fixed set of menu entries by position and shows or hides a fixed
        /// set of toolbar items; the index lists must match the order of the items in the menus and
        /// tool strip.
        /// </summary>
        internal void MenuSwitch(bool f)
        {
            int[] st = { 2, 4, 5 };
            ToolStripMenuItem fnmenu = (ToolStripMenuItem)Parameters.menuC.Items[0];
            foreach (int i in st)
                fnmenu.DropDownItems[i].Enabled = f;
            st = new int[] { 0, 1, 2, 4, 5, 6, 7, 9, 12 };
            fnmenu = (ToolStripMenuItem)Parameters.menuC.Items[1];
            foreach (int i in st)
                fnmenu.DropDownItems[i].Enabled = f;
            fnmenu = (ToolStripMenuItem)Parameters.menuC.Items[2];
            fnmenu.DropDownItems[0].Enabled = f;
            st = new int[] { 2, 4, 5, 6, 7, 8, 9, 10, 11, 13, 14, 15 };
            foreach (int i in st)
                Parameters.tsC.Items[i].Visible = f;
        }

        /// <summary>
        /// Writes a header line "APPRON70,&lt;disp_flag&gt;,&lt;card count&gt;", then one line per
        /// card: its name, its count of food rows and an ID,weight pair per row. A card named Lunch
        /// with two rows gives "Lunch,2,01001,100.0,01002,1234.5", and a blank row gives an empty
        /// pair.
        /// </summary>
        internal bool SaveFilebyName(string filename)
        {
            try
            {
                using (StreamWriter sr = new StreamWriter(filename, false, Encoding.GetEncoding("Shift_JIS")))
                {
                    string writeStr = "APPRON70," + Parameters.disp_flag + "," + Parameters.tabC.TabCount.ToString();
                    sr.WriteLine(writeStr);
                    for (int i = 0; i < Parameters.tabC.TabCount; ++i)
                    {
                        DataGridView dgrid = (DataGridView)Parameters.tabC.TabPages[i].Controls[0];
                        // A comma in a card name would break the field split, so it becomes an
                        // underscore, and the tab itself is renamed to match.
                        Parameters.tabC.TabPages[i].Text = Parameters.tabC.TabPages[i].Text.Replace(",", "_");
                        writeStr = Parameters.tabC.TabPages[i].Text + "," + (dgrid.RowCount - 2).ToString() + ",";
                        for (int j = 1; j < (dgrid.RowCount - 1); ++j)
                        {
                            writeStr += dgrid[0, j].Value is null ? "," : ((string)dgrid[0, j].Value) + ",";
                            // Grouping commas are dropped from the weight for the same reason, so
                            // "1,234.5" is saved as 1234.5.
                            writeStr += dgrid[2, j].Value is null ? "" : ((string)dgrid[2, j].Value).Replace(",", "");
                            writeStr += j != dgrid.RowCount - 2 ? "," : "";
                        }
                        sr.WriteLine(writeStr);
                    }
                }
                // edit_flag is cleared only after every line is written; on any exception the user
                // sees the error and the method returns false.
                Parameters.edit_flag = false;
                return true;
            }
            catch (Exception ex)
            {
                MsgBox.Show(Parameters.frm_Main, "献立を保存できませんでした。" + ex, "献立保存", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return false;
            }            
        }

        /// <summary>
        /// Reads the format SaveFilebyName writes. The tabs are created first, and card i of the
        /// file then goes into TabPages[i], so the tab control is expected to be empty beforehand.
        /// </summary>
        internal bool OpenFilebyName(string filename)
        {
            try
            {
                using (StreamReader sr = new StreamReader(filename, Encoding.GetEncoding("Shift_JIS")))
                {
                    Programs programs = new Programs();
                    FoodProperty OneFood = new FoodProperty();
                    string[] splits = sr.ReadLine().Split(',');
                    // A different header only warns; loading goes on with the current disp_flag.
                    if (splits[0].Trim() != "APPRON70")
                    {
                        MsgBox.Show(Parameters.frm_Main, "読み込まれたデータは他のバージョンで作成されたものです。\nご注意ください。", "献立の読み込み", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    }
                    else
                        Parameters.disp_flag = splits[1].Trim();
                    int cards = int.Parse(splits[2]);
                    for (int i = 0; i < cards; ++i)
                        programs.MenuCard_Add("献立" + (i + 1).ToString());
                    for (int i = 0; i < cards; ++i)
                    {
                        splits = sr.ReadLine().Split(',');
                        // SetOneFood always writes into the selected tab, so each card is selected
                        // before its rows are added.
                        Parameters.tabC.SelectedTab = Parameters.tabC.TabPages[i];
                        Parameters.tabC.SelectedTab.Text = splits[0].Trim();
                        DataGridView dgrid = (DataGridView)Parameters.tabC.SelectedTab.Controls[0];
                        // Automatic column sizing is paused while rows are added and restored once
                        // the card is filled.
                        dgrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None;
                        if (splits[1].Trim() != "0")
                        {
                            int row = int.Parse(splits[1]);
                            for (int j = 0; j < row; ++j)
                            {
                                // Row j's ID is at field 2j + 2 and its weight at 2j + 3; with
                                // "Lunch,2,A,100,B,50", row 1 reads B and 50.
                                if (splits[2 * j + 2].Trim() != "")
                                {
                                    int foodNum = IDToNum(splits[2 * j + 2].Trim());
                                    // Unknown IDs are reported and skipped, so the card ends up
                                    // with fewer rows than the file lists.
                                    if (foodNum == -1)
                                    {
                                        MsgBox.Show(Parameters.frm_Main, "食品番号: " + splits[2 * j + 2].Trim() + " は存在しません。", "献立の読み込み", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                                        continue;
                                    }
                                    OneFood = GetOneFood(foodNum);
                                    SetOneFood(OneFood, double.Parse(splits[2 * j + 3]));
                                }
                                else
                                {
                                    OneFood.ID = null;
                                    SetOneFood(OneFood, 0);
                                }
                            }
                        }
                        dgrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells;
                        programs.SumUpdate(dgrid);
                    }
                }
                // The first card is selected again, and the status bar is refreshed once for all
                // cards.
                Parameters.tabC.SelectedTab = Parameters.tabC.TabPages[0];
                StatusUpdate();
                Parameters.edit_flag = false;
                return true;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Converts a food number to the 0-based record index GetOneFood expects. When no entry
        /// matches, List.Find returns a default struct whose Num is 0, so the result is -1, which
        /// callers test for.
        /// </summary>
        internal int IDToNum(string id)
        {
            ID2Num id2Num = Parameters.id2num.Find(x => x.ID == id);
            return id2Num.Num - 1;
        }

        /// <summary>
        /// Returns the '/'-separated record numbers for a nickname, or null when none matches,
        /// since the default struct's string field is null.
        /// </summary>
        internal string NicToNumstr(string nic)
        {
            Nic2Num nic2Num = Parameters.nic2num.Find(x => x.Nic == nic);
            return nic2Num.Numstr;
        }
    }

    /// <summary>
    /// Shows a standard message box centred over its owner window rather than the screen. Each call
    /// uses a new instance, so each hook handle and delegate belong to one box only.
    /// </summary>
    public class MsgBox
    {
        private IntPtr m_hHook = IntPtr.Zero;
        // The hook's delegate, kept for as long as the box is open: native code calls it.
        private WinAPI.HOOKPROC m_hookProc;
        private readonly IWin32Window m_ownerWindow;
        private MsgBox(IWin32Window window)
        {
            m_ownerWindow = window;
        }

        public static DialogResult Show(IWin32Window owner, string messageBoxText, string caption, MessageBoxButtons button, MessageBoxIcon icon)
        {
            MsgBox msgbox = new MsgBox(owner);
            return msgbox.Show(messageBoxText, caption, button, icon);
        }

        private DialogResult Show(string messageBoxText, string caption, MessageBoxButtons button, MessageBoxIcon icon)
        {
            // The hook covers the current thread only, so it sees the message box that
            // MessageBox.Show creates on this thread.
            IntPtr hInstance = WinAPI.GetWindowLong(m_ownerWindow.Handle, WinAPI.GWLP_HINSTANCE);
            IntPtr threadId = WinAPI.GetCurrentThreadId();
            m_hookProc = HookProc;
            m_hHook = WinAPI.SetWindowsHookEx(WinAPI.HHOOK.WH_CBT, m_hookProc, hInstance, threadId);//メッセージフック
            DialogResult result = MessageBox.Show(m_ownerWindow, messageBoxText, caption, button, icon);
            GC.KeepAlive(m_hookProc);
            return result;
        }

        /// <summary>
        /// On HCBT_ACTIVATE, wParam is the window being activated, here the message box, which is
        /// moved so both centres line up: with the owner spanning x 100 to 900 and a box 300 wide,
        /// x = 100 + 400 - 150 = 350. The hook then removes itself, so later windows are left
        /// alone.
        /// </summary>
        private IntPtr HookProc(int nCode, IntPtr wParam, IntPtr lParam)
        {
            if (nCode == (int)WinAPI.CBTCODE.HCBT_ACTIVATE)
            {
                //親ウィンドウの位置を取得
                WinAPI.RECT ownerRect = new WinAPI.RECT(0, 0, 0, 0);
                WinAPI.RECT boxRect = new WinAPI.RECT(0, 0, 0, 0);
                WinAPI.GetWindowRect(m_ownerWindow.Handle, out ownerRect);
                WinAPI.GetWindowRect(wParam, out boxRect);
                int x = ownerRect.Left + ((ownerRect.Right - ownerRect.Left) / 2) - ((boxRect.Right - boxRect.Left) / 2);
                int y = ownerRect.Top + ((ownerRect.Bottom - ownerRect.Top) / 2) - ((boxRect.Bottom - boxRect.Top) / 2);
                WinAPI.SetWindowPos(wParam, IntPtr.Zero, x, y, 0, 0, WinAPI.SWP_NOSIZE | WinAPI.SWP_NOZORDER | WinAPI.SWP_NOACTIVATE);
                IntPtr result = WinAPI.CallNextHookEx(m_hHook, nCode, wParam, lParam);
                WinAPI.UnhookWindowsHookEx(m_hHook);
                m_hHook = IntPtr.Zero;
                return result;
            }
            return WinAPI.CallNextHookEx(m_hHook, nCode, wParam, lParam);
        }
    }
    #region 構造体
    /// <summary>
    /// Describes one grid column: Name becomes the header text, Unit the header tooltip, and Float
    /// picks the number format in Parameters.val_fmt.
    /// </summary>
    public struct CompProperty
    {
        public string Name;
        public string Unit;
        public int Float;
    }

    /// <summary>
    /// The marshalling attributes fix each record's size and layout to match nutrients.dat: ID and
    /// Name are fixed-length strings, and Comp always holds 171 values, each per 100 of weight,
    /// with -1 meaning no value.
    /// </summary>
    public struct FoodProperty
    {
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 6)]
        public string ID;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 66)]
        public string Name;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 171)]
        public double[] Comp;
    }

    /// <summary>
    /// Num is a 1-based record number; IDToNum subtracts 1, and 0 marks a missed lookup.
    /// </summary>
    public struct ID2Num
    {
        public string ID;
        public int Num;
    }

    /// <summary>
    /// Numstr holds one or more 1-based record numbers separated by '/'.
    /// </summary>
    public struct Nic2Num
    {
        public string Nic;
        public string Numstr;
    }
    #endregion


}
