/*
 * Keeps menu-card tabs, each holding a DataGridView of foods. Column 0 holds the food ID, column 1
 * the name, column 2 the weight, and columns 3 onward hold nutrient values scaled from fixed-size
 * records in nutrients.dat. Row 0 is a read-only totals row, and the last row is kept blank for
 * entry. A user edit passes through CellValidating and then CellParsing, which looks up the record
 * and writes it with SetRow; SumUpdate then recomputes the totals and StatusUpdate refreshes the
 * status bar. Parameters.hnd_flag is cleared while code writes cells so the handlers ignore those
 * writes. Menus are saved to and loaded from a Shift_JIS comma-separated file.
 */
using System;
using System.Drawing;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;

using System.Windows.Forms;
using IniParser;
using IniParser.Model;

namespace APPRON71
{
    /// <summary>
    /// Marshalled layout of one record in nutrients.dat; Marshal.SizeOf of this struct is the
    /// record length used for seeking. A Comp value of -1 marks a nutrient with no value.
    /// </summary>
    public struct FoodProperty
    {
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 6)]
        public string ID;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 66)]
        public string Name;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 170)]
        public double[] Comp;
    }

    /// <summary>
    /// Describes one grid column: Name is the header text, Unit is the header tooltip, and Float
    /// indexes Parameters.val_fmt to choose the number format.
    /// </summary>
    public struct CompProperty
    {
        public string Name;
        public string Unit;
        public int Float;
    }

    /// <summary>
    /// Num is a 1-based record number; IDToNum subtracts 1 to get the index used by GetOneFood.
    /// </summary>
    public struct ID2Num
    {
        public string ID;
        public int Num;
    }
    /// <summary>
    /// Numstr holds one or more 1-based record numbers separated by '/', one for each food sharing
    /// the nickname.
    /// </summary>
    public struct Nic2Num
    {
        public string Nic;
        public string Numstr;
    }

    class Programs
    {       
        // 献立を読み込み時にメニューカードを開く
        internal void MenuCard_Add(string name)
        {
            TabPage tabpg = new TabPage
            {
                Text = name
            };
            // There is one column per Parameters.CComp entry, so column j shows CComp[j].
            DataGridView dgrid = new DataGridView
            {
                Dock = DockStyle.Fill,
                RowHeadersVisible = false,
                AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells,
                EnableHeadersVisualStyles = false,
                AllowUserToResizeRows = false,
                ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText,
                AllowUserToAddRows = false,
                EditMode = DataGridViewEditMode.EditOnKeystroke,
                BackgroundColor = Color.WhiteSmoke,
                ColumnCount = Parameters.CComp.Count
            };

            dgrid.DefaultCellStyle.Font = new Font("Yu Gothic UI", 9);
            dgrid.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
            dgrid.Columns[0].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter;
            dgrid.Columns[1].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft;

            // disp_flag has one character per column, and '1' makes that column visible; it must
            // be at least as long as the column count.
            char[] chars = Parameters.disp_flag.ToCharArray();
            for (int j = 0; j < dgrid.ColumnCount; j++)
            {
                dgrid.Columns[j].HeaderText = Parameters.CComp[j].Name;
                dgrid.Columns[j].HeaderCell.ToolTipText = Parameters.CComp[j].Unit;
                dgrid.Columns[j].SortMode = DataGridViewColumnSortMode.NotSortable;
                // Only ID, name and weight are editable; the nutrient columns are filled by
                // SetRow.
                dgrid.Columns[j].ReadOnly = (j >= 3);
                dgrid.Columns[j].Visible = (chars[j] == '1');
            }
            dgrid.ColumnHeadersDefaultCellStyle.BackColor = Color.Linen;
            dgrid.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter;
            dgrid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing;

            // Row 0 is the totals row and row 1 is the first blank entry row. SumUpdate,
            // SaveFilebyName and SetOneFood all assume the last row stays blank.
            dgrid.RowCount = 2;
            // 集計行
            dgrid[0, 0].Value = "　";
            dgrid[1, 0].Value = "【合　計】";
            dgrid[1, 0].Style.Alignment = DataGridViewContentAlignment.MiddleCenter;
            dgrid.Rows[0].ReadOnly = true;
            dgrid.Rows[0].DefaultCellStyle.BackColor = Color.Ivory;

            dgrid.CellEnter += Dgrid_CellEnter;
            dgrid.CellValidating += Dgrid_CellValidating;
            dgrid.CellParsing += Dgrid_CellParsing;
            dgrid.MouseClick += Dgrid_MouseClick;

            dgrid.CurrentCell = dgrid[0, 1]; // カーソルポジション

            tabpg.Controls.Add(dgrid);
            Parameters.tabC.Controls.Add(tabpg);

            // Adding the first tab enables the menu items that need an open menu card.
            if (Parameters.tabC.TabCount == 1)
            {
                MenuSwitch(true);
            }
        }

        // 右クリックメニュー
        void Dgrid_MouseClick(object sender, MouseEventArgs e)
        {
            if (e.Button != MouseButtons.Right) return;

            DataGridView dgrid = (DataGridView)Parameters.tabC.SelectedTab.Controls[0];
            Rectangle rectC = dgrid.GetCellDisplayRectangle(dgrid.CurrentCell.ColumnIndex, dgrid.CurrentCell.RowIndex, false);
            Point p = new Point(e.X, e.Y);

            // The calculator opens only for a right click inside the current weight cell of a
            // filled food row; any other right click shows the context menu. The grid used is the
            // selected tab's grid, not the sender.
            if (dgrid.CurrentCell.ColumnIndex != 2 ||
                dgrid.CurrentCell.RowIndex == 0 ||
                dgrid.CurrentCell.Value is null ||
                !rectC.Contains(p))
            {
                Parameters.context.Show(Cursor.Position);
            }
            else
            {
                Form_Calculator frm_Cal = new Form_Calculator();
                frm_Cal.ShowDialog();
                frm_Cal.Dispose();
            }
        }

        // カーソルの移動
        void Dgrid_CellEnter(object sender, DataGridViewCellEventArgs e)
        {
            // hnd_flag is false while SetRow or SumUpdate write cells, so IME changes happen only
            // when the user moves the cursor.
            if (!Parameters.hnd_flag) return;
            DataGridView dgrid = (DataGridView)sender;
            switch (e.ColumnIndex)
            {
                case 0: //  食品番号
                    dgrid.ImeMode = System.Windows.Forms.ImeMode.Disable;
                    break;
                case 1: // 食品呼称
                    dgrid.ImeMode = System.Windows.Forms.ImeMode.Hiragana;
                    break;
                case 2: // 数量   
                    dgrid.ImeMode = System.Windows.Forms.ImeMode.Disable;
                    break;
            }
        }

        // 入力チェック
        void Dgrid_CellValidating(object sender, DataGridViewCellValidatingEventArgs e)
        {
            if (!Parameters.hnd_flag) return;

            DataGridView dgrid = (DataGridView)sender;
            // Only values typed by the user are checked; cells changed by code are not in edit
            // mode.
            if (!dgrid.IsCurrentCellInEditMode) return;

            switch (e.ColumnIndex)
            {
                case 0: // 食品番号
                    if (IDToNum(e.FormattedValue.ToString()) <= -1)
                    {
                        _ = MsgBox.Show(Parameters.frm_Main, "食品番号【" + e.FormattedValue.ToString() + "】は存在しません。", "食品番号入力", MessageBoxButtons.OK, MessageBoxIcon.Information);
                        dgrid.CancelEdit();
                        return;
                    }
                    break;
                case 1: // 食品呼称
                    string nics = NicToNumstr(e.FormattedValue.ToString()); // 候補がどこにあるか
                    if (nics is null) // 呼称なし
                    {
                        _ = MsgBox.Show(Parameters.frm_Main, "食品呼称【" + e.FormattedValue.ToString() + "】は登録されていません。", "食品呼称入力", MessageBoxButtons.OK, MessageBoxIcon.Information);
                        dgrid.CancelEdit();
                        return;
                    }

                    string[] nums = nics.Split('/');
                    if (nums.Length == 1)
                    {
                        // A single candidate is stored as a 0-based record index for CellParsing;
                        // for example, "12" becomes 11.
                        Parameters.nicnum = int.Parse(nums[0]) - 1;
                    }
                    else // 同名食品が複数
                    {
                        // When several foods share the nickname, the candidate list is shown, and
                        // cancelling it abandons the edit.
                        Form_Nic frm_Nic = new Form_Nic
                        {
                            Nics = nics
                        };
                        if (DialogResult.Cancel == frm_Nic.ShowDialog())
                        {
                            dgrid.CancelEdit();
                            return;
                        }
                    }
                    break;
                case 2: // 数量
                    // A weight is accepted only when the row already has a food ID and the text
                    // parses as a number.
                    if (dgrid[0, e.RowIndex].Value is null) // 食品番号 未入力
                    {
                        dgrid.CancelEdit();
                        return;
                    }
                    if (!double.TryParse(e.FormattedValue.ToString(),out _)) // 数値でない
                    {
                        dgrid.CancelEdit();
                        return;
                    }
                    break;
            }
        }

        // 値物理 → 論理
        void Dgrid_CellParsing(object sender, DataGridViewCellParsingEventArgs e)
        {
            if (!Parameters.hnd_flag) return;

            DataGridView dgrid = (DataGridView)sender;
            FoodProperty OneFood;
            double weight = 0;
            switch (e.ColumnIndex)
            {
                case 0: // 食品番号

                    int num = IDToNum(e.Value.ToString());
                    if (num <= -1) return;

                    OneFood = GetOneFood(num);
                    // An empty weight defaults to 100, so the nutrient cells then show the per-100
                    // values unchanged.
                    weight = (dgrid[2, e.RowIndex].Value is null) ? 100 : double.Parse(dgrid[2, e.RowIndex].Value.ToString()); // やむを得ない

                    SetRow(dgrid, e.RowIndex, OneFood, weight);
                    // Filling the last row appends a new blank row, which keeps the trailing entry
                    // row in place.
                    if (e.RowIndex == dgrid.RowCount - 1) dgrid.RowCount += 1;
                    break;

                case 1: // 食品呼称

                    if (NicToNumstr(e.Value.ToString()) is null) return;
                    // Relies on Parameters.nicnum having been set during validation of this same
                    // edit, so validation must run before parsing.
                    OneFood = GetOneFood(Parameters.nicnum);
                    weight = (dgrid[2, e.RowIndex].Value is null) ? 100 : double.Parse(dgrid[2, e.RowIndex].Value.ToString()); // やむを得ない

                    SetRow(dgrid, e.RowIndex, OneFood, weight);
                    if (e.RowIndex == dgrid.RowCount - 1) dgrid.RowCount += 1;

                    // Replaces the typed nickname with the food's own name from the record.
                    e.Value = OneFood.Name;
                    e.ParsingApplied = true;
                    break;

                case 2: // 数量

                    if (dgrid[0, e.RowIndex].Value is null) return;

                    weight = double.Parse(e.Value.ToString());
                    // For example, 1234.56 is shown as "1,234.6".
                    e.Value = weight.ToString("##,##0.0");
                    e.ParsingApplied = true;
                    // The record is read again using the ID in column 0 so that every nutrient can
                    // be rescaled to the new weight.
                    num = IDToNum((string)dgrid[0, e.RowIndex].Value);
                    OneFood = GetOneFood(num);

                    SetRow(dgrid, e.RowIndex, OneFood, weight);
                    break;
            }
            // Reached only when no case returned early; the totals and status bar are then
            // refreshed, and edit_flag marks the menus as unsaved.
            SumUpdate(dgrid);
            StatusUpdate();

            Parameters.edit_flag = true;
        }

        // 食品を取得
        internal static FoodProperty GetOneFood(int num)
        {
            int rs = Marshal.SizeOf(typeof(FoodProperty));

            // Records are packed back to back, so record num starts at byte num × record size; for
            // example, record 3 starts at 3 × rs.
            int pos = num * rs;
            byte[] buffer = new byte[rs];
            nint block;

            using (FileStream fsRead = File.Open(Parameters.FileDir + "nutrients.dat", FileMode.Open, FileAccess.Read))
            {
                _ = fsRead.Seek(pos, SeekOrigin.Begin);
                _ = fsRead.Read(buffer, 0, rs);
            }
            // The raw bytes are copied to unmanaged memory so PtrToStructure can rebuild the
            // fixed-length strings and the array; the block is freed right after.
            block = Marshal.AllocHGlobal(rs);
            Marshal.Copy(buffer, 0, block, rs);
            FoodProperty entry = (FoodProperty)Marshal.PtrToStructure(block, typeof(FoodProperty));
            Marshal.FreeHGlobal(block);

            return entry;
        }

        // 食品を挿入
        internal static void SetOneFood(FoodProperty OneFood, double weight)
        {
            // Works on the selected tab's grid and its current cell, so the caller must select the
            // tab first, as OpenFilebyName does.
            DataGridView dgrid = (DataGridView)Parameters.tabC.SelectedTab.Controls[0];

            // 食品がnullの場合は行挿入
            if (OneFood.ID is null)
            {
                // A food with a null ID means a blank row: one row is appended and the cursor
                // moves to the new last row.
                dgrid.RowCount += 1;
                dgrid.CurrentCell = dgrid[dgrid.CurrentCell.ColumnIndex, dgrid.RowCount - 1];
                return;
            }
            // 現在の行に挿入
            if (dgrid[0, dgrid.CurrentCell.RowIndex].Value is null)
            {
                if (dgrid.CurrentCell.RowIndex == dgrid.RowCount - 1) // 最終行の場合は常時空行を挿入
                {
                    SetRow(dgrid, dgrid.CurrentCell.RowIndex, OneFood, weight);
                    dgrid.RowCount += 1;
                }
                else
                {
                    SetRow(dgrid, dgrid.CurrentCell.RowIndex, OneFood, weight);
                }
                return;
            }
            // 新しい行に挿入
            dgrid.CurrentCell = dgrid[dgrid.CurrentCell.ColumnIndex, dgrid.RowCount - 1];
            SetRow(dgrid, dgrid.CurrentCell.RowIndex, OneFood, weight);
            dgrid.RowCount += 1;
        }

        // 食品を行に書き込む：食品成分表入力/ 成分表書式で書式設定や文字列設定を怠っているのでここで集中して行う
        internal static void SetRow(DataGridView dgrid, int row, FoodProperty OneFood, double weight)
        {
            // Clearing hnd_flag stops CellParsing and the other handlers from reacting to these
            // writes.
            Parameters.hnd_flag = false;

            dgrid[0, row].Value = OneFood.ID;
            dgrid[1, row].Value = OneFood.Name;
            dgrid[2, row].Value = weight.ToString(Parameters.val_fmt[Parameters.CComp[2].Float]); // 重量

            for (int j = 0; j < OneFood.Comp.Length; j++) // 成分表値
            {
                // Each nutrient value is Comp × weight / 100; for example, 20.0 with a weight of
                // 150 gives 30.0. A value of -1 leaves the cell empty, and the grid needs
                // Comp.Length + 3 columns.
                dgrid[j + 3, row].Value = (OneFood.Comp[j] == -1) ? null :
                    ((OneFood.Comp[j] * weight) / 100).ToString(Parameters.val_fmt[Parameters.CComp[j + 3].Float]);
            }
            Parameters.hnd_flag = true;
        }

        // 合計を再計算する
        internal static void SumUpdate(DataGridView dgrid)
        {
            Parameters.hnd_flag = false;

            // Totals start at the weight column. Rows 1 through RowCount - 2 are summed, which
            // skips the totals row and the trailing blank row.
            for (int j = 2; j < dgrid.ColumnCount; j++)
            {
                double value = 0;
                bool allnull = true;
                for (int i = 1; i < dgrid.RowCount - 1; i++)
                {
                    if (!(dgrid[j, i].Value is null))
                    {
                        allnull = false;
                        // Sums the formatted cell strings parsed back into numbers, so the total
                        // reflects the displayed rounding.
                        value += double.Parse((string)dgrid[j, i].Value);
                    }
                }
                // If a column has no values at all, its total stays empty instead of showing 0.
                dgrid[j, 0].Value = (allnull) ? null :
        value.ToString(Parameters.val_fmt[Parameters.CComp[j].Float]);
            }
            Parameters.hnd_flag = true;
        }

        // ステイタスバーを表示する
        internal static void StatusUpdate()
        {
            double weight = 0;
            int count = 0;

            // Status items 1, 3 and 5 show the tab count, the number of foods across all tabs, and
            // the sum of every tab's total weight.
            Parameters.ssC.Items[1].Text = Parameters.tabC.TabCount.ToString();

            for (int k = 0; k < Parameters.tabC.TabCount; k++)
            {
                DataGridView dgrid = (DataGridView)Parameters.tabC.TabPages[k].Controls[0];
                if (!(dgrid[2, 0].Value is null))
                {
                    // Total weight is taken from each tab's totals row, so SumUpdate must have run
                    // for each tab first.
                    weight += double.Parse((string)dgrid[2, 0].Value);
                }
                for (int row = 1; row < dgrid.RowCount; row++)
                {
                    if (!(dgrid[0, row].Value is null))
                    {
                        count += 1;
                    }
                }
            }
            Parameters.ssC.Items[3].Text = count.ToString();
            Parameters.ssC.Items[5].Text = weight.ToString("##,##0.0");
        }

        // 食品番号リスト画面等を閉じる
        internal static void Form_ifClose()
        {
            if (!(Parameters.frm_food is null) && !Parameters.frm_food.IsDisposed)
            {
                Parameters.frm_food.Close();
            }
            if (!(Parameters.frm_Index is null) && !Parameters.frm_Index.IsDisposed)
            {
                Parameters.frm_Index.Close();
            }
        }

        // メニューカードの有無でメニュー状態を変更
        internal static void MenuSwitch(bool f)
        {
            //「ファイル（F）」
            ToolStripMenuItem tsMenu = (ToolStripMenuItem)Parameters.menuC.Items[0];

            // Item indices refer to fixed positions in the File, View and Edit menus and the
            // toolbar, so they must change whenever those menus change.
            int[] fid = new int[] { 2, 4, 5 };
            for (int j = 0; j < fid.Length; j++)
            {
                tsMenu.DropDownItems[fid[j]].Enabled = f;
            }

            //「表示（V）」
            tsMenu = (ToolStripMenuItem)(Parameters.menuC.Items[1]);

            int[] vid = new int[] { 0, 1, 2, 4, 5, 6, 7, 9, 12 };
            for (int j = 0; j < vid.Length; j++)
            {
                tsMenu.DropDownItems[vid[j]].Enabled = f;
            }

            //「編集（E）」
            tsMenu = (ToolStripMenuItem)(Parameters.menuC.Items[2]);
            tsMenu.DropDownItems[0].Enabled = f;

            int[] tid = new int[] { 2, 4, 5, 6, 7, 8, 9, 10, 11, 13, 14, 15 };
            for (int j = 0; j < tid.Length; j++)
            {
                Parameters.tsC.Items[tid[j]].Visible = f;
            }
        }

        // ファイルを保存（ファイル名指定）
        internal static bool SaveFilebyName(string filename)
        {
            // Registering the code-pages provider makes the Shift_JIS encoding available to
            // Encoding.GetEncoding.
            Encoding.RegisterProvider(CodePagesEncodingProvider.Instance);
            try
            {
                using StreamWriter sw = new StreamWriter(filename, false, Encoding.GetEncoding("Shift_JIS"));
                //先頭行（最初の1行）
                string line = "APPRON71," +Parameters.disp_flag + "," + Parameters.tabC.TabCount;
                sw.WriteLine(line);

                for (int k = 0; k < Parameters.tabC.TabCount; k++)
                {
                    DataGridView dgrid = (DataGridView)Parameters.tabC.TabPages[k].Controls[0];
                    // Commas in a tab name would break the field split, so they are replaced with
                    // '_' in both the saved text and the tab itself.
                    Parameters.tabC.TabPages[k].Text = Parameters.tabC.TabPages[k].Text.Replace(",", "_");
                    // Each tab line is name, row count, then ID/weight pairs, for example
                    // "朝食,2,01001,100.0,01002,50.0". The count excludes the totals row and the
                    // trailing blank row.
                    line = Parameters.tabC.TabPages[k].Text + "," + (dgrid.RowCount - 2) + ",";
                    for (int row = 1; row < dgrid.RowCount - 1; row++)
                    {
                        line += dgrid[0, row].Value is null ? "," : (string)dgrid[0, row].Value + ",";
                        // Thousands separators are removed from the weight so it stays a single
                        // field; a blank row is saved as an empty ID and an empty weight.
                        line += dgrid[2, row].Value is null ? "" : ((string)dgrid[2, row].Value).Replace(",", "");
                        line += (row != dgrid.RowCount - 2) ? "," : "";
                    }
                    sw.WriteLine(line);
                }
                Parameters.edit_flag = false;
                return true;
            }
            catch (Exception ex)
            {
                _ = MsgBox.Show(Parameters.frm_Main, "献立を保存できませんでした。" + ex, "献立保存", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return false;
            }
        }

        // ファイルを読み込み（ファイル名指定）
        internal static bool OpenFilebyName(string filename)
        {
            Encoding.RegisterProvider(CodePagesEncodingProvider.Instance);
            try
            {
                using StreamReader sr = new StreamReader(filename, Encoding.GetEncoding("Shift_JIS"));
                Programs pgm = new Programs();
                string[] fields;
                FoodProperty OneFood = new FoodProperty();

                // 先頭は必ずプログラム名
                fields = sr.ReadLine().Split(',');
                // A foreign header only produces a warning; loading continues and the current
                // disp_flag is kept.
                if (fields[0].Trim() != "APPRON71")
                {
                    _ = MsgBox.Show(Parameters.frm_Main, "読み込まれたデータは他のバージョンで作成されたものです。\nご注意ください。", "献立の読み込み", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
                else
                {
                    Parameters.disp_flag = fields[1].Trim();
                }
                int tabN = int.Parse(fields[2]);
                for (int i = 0; i < tabN; i++)
                {
                    // All tabs are created first, and the loop below fills each one after
                    // selecting it.
                    pgm.MenuCard_Add("献立" + (i + 1));
                }

                for (int k = 0; k < tabN; k++)
                {
                    fields = sr.ReadLine().Split(',');
                    Parameters.tabC.SelectedTab = Parameters.tabC.TabPages[k];
                    Parameters.tabC.SelectedTab.Text = fields[0].Trim();
                    DataGridView dgrid = (DataGridView)Parameters.tabC.SelectedTab.Controls[0];
                    // Auto-sizing is turned off while rows are added and restored once the tab is
                    // filled.
                    dgrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None;
                    if (fields[1].Trim() != "0")
                    {
                        int rowCount = int.Parse(fields[1]);
                        for (int i = 0; i < rowCount; i++)
                        {
                            // The ID of row i is field 2i+2 and its weight is field 2i+3,
                            // following the pairs written by SaveFilebyName.
                            if (fields[2 * i + 2].Trim() != "")
                            {
                                int foodNum = IDToNum(fields[2 * i + 2].Trim());
                                // An unknown ID produces a warning and adds no row, so the later
                                // rows move up by one.
                                if (foodNum == -1)
                                {
                                    _ = MsgBox.Show(Parameters.frm_Main, "食品番号: " + fields[2 * i + 2].Trim() + " は存在しません。", "献立の読み込み", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                                }
                                else
                                {
                                    OneFood = GetOneFood(foodNum);
                                    SetOneFood(OneFood, double.Parse(fields[2 * i + 3]));
                                }
                            }
                            else
                            {
                                // An empty ID restores a blank row through the null-ID path of
                                // SetOneFood.
                                OneFood.ID = null;
                                SetOneFood(OneFood, 0);
                            }
                        }
                    }
                    dgrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells;
                    SumUpdate(dgrid);
                }
                Parameters.tabC.SelectedTab = Parameters.tabC.TabPages[0];
                StatusUpdate();

                Parameters.edit_flag = false;
                return true;
            }
            catch
            {
                // Any read or parse error returns false without a message, and any tabs already
                // added stay open.
                return false;
            }
        }

        // 食品番号→食品ファイルでのレコード番号
        internal static int IDToNum(string id)
        {
            // When no entry matches, Find returns a default entry whose Num is 0, so an unknown ID
            // gives -1; a known one gives its 0-based record index.
            return Parameters.id2num.Find(x => x.ID == id).Num - 1; // ID2Num構造体体の中に登録されているIDを検索
        }

        // 食品呼称をコード値へ
        internal static string NicToNumstr(string nic)
        {
            // When no entry matches, Find returns a default entry whose Numstr is null, and
            // callers treat null as an unregistered nickname.
            return Parameters.nic2num.Find(x => x.Nic == nic).Numstr; // Nic2Num構造体のなかに登録されているNicを検索
        }

    }
}
