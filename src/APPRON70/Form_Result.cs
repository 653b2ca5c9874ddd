/*
 * Shows the nutrient totals of the open menu in two grids, one row per menu item with a tick to
 * include it and one row per food group, and exports or prints them. Form_Result_Load copies each
 * item's total row from the grids in Parameters.tabC into the item grid, and ticking rows
 * recalculates its grand total. Switching to the group tab rebuilds the group sums from the ticked
 * items' ingredient rows, whose IDs start with a two-digit group number. The Excel, CSV and print
 * paths each walk the same data in the layout of the selected tab, so the item grid's ticks
 * control every output. Printing first builds a list of drawing commands in collectors, which
 * Pdoc_PrintPage consumes page by page through the static colIndex.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using Microsoft.Win32;
using Excel=Microsoft.Office.Interop.Excel;

namespace APPRON70
{
    public partial class Form_Result : Form
    {
        /// <summary>
        /// Gate for the item grid's CellValueChanged and dirty-state handlers. Common_Sum,
        /// Group_Sum and the tab switch clear it while they write cells, so those writes are not
        /// handled as user ticks, and then set it again.
        /// </summary>
        bool handler_flag;
        /// <summary>
        /// The result tab control. Page 0 holds the per-item grid with ticks and page 1 the
        /// food-group grid, and each grid is created in Form_Result_Load as the first control of
        /// its page.
        /// </summary>
        TabControl tabcon;
        /// <summary>
        /// Print commands built by CollectionCreate, one per drawn line: "L" rule, "M/n" item
        /// title, "B/n" group title, "H" headers, "U" units, "S/n/r" ingredient row, "G/n" item
        /// total, "C/n" group total, "T" grand total and "X" gap.
        /// </summary>
        List<string> collectors = new List<string>();
        /// <summary>
        /// Print document shared by the print and preview dialogs; its PrintPage handler draws from
        /// collectors.
        /// </summary>
        PrintDocument pdoc;
        /// <summary>
        /// Position in collectors reached so far. Pdoc_PrintPage resumes from it on each page, so
        /// it must be reset to 0 before every print or preview.
        /// </summary>
        public static int colIndex;
        /// <summary>
        /// Worker thread that runs the wait window while the Excel export blocks the UI thread.
        /// </summary>
        Thread thread;

        public Form_Result()
        {
            InitializeComponent();
        }
        //<メソッド>

        private void Form_Result_Load(object sender, EventArgs e)
        {
            // Restores the window from values Form_Result_FormClosing stores as integers under
            // HKCU\Software\appron70. When a value is missing its default applies, so a first run
            // places the form at (125,125) sized 700×450.
            RegistryKey regkey = Registry.CurrentUser;
            regkey = regkey.OpenSubKey(@"Software\appron70");
            Location = new Point((int)regkey.GetValue("result_x", 125), (int)regkey.GetValue("result_y", 125));
            Width = (int)regkey.GetValue("result_w", 700);
            Height = (int)regkey.GetValue("result_h", 450);
            regkey.Close();

            //印刷プリンタの設定
            pdoc = new PrintDocument
            {
                DefaultPageSettings = Parameters.printdoc.DefaultPageSettings,
                PrinterSettings = Parameters.printdoc.PrinterSettings,
                PrintController = Parameters.printdoc.PrintController
            };
            // The new document takes its page settings, printer settings and print controller from
            // Parameters.printdoc. Both dialogs are pointed at it, so choices made in the print
            // dialog apply to the same document that preview and print use.
            printPreviewDialog_Result.Document = pdoc;
            printDialog_Result.Document = pdoc;
            // PrintPage is raised once per page; the handler sets HasMorePages while collectors
            // still has entries left.
            pdoc.PrintPage += Pdoc_PrintPage;

            string title = Parameters.frm_Main.Text;
            // The main form's title is exactly "APPRON Ver.7.0" when no file is open; otherwise it
            // carries " -- " and the path. For example, "APPRON Ver.7.0 -- C:\menu\lunch.amn"
            // gives the document name "lunch".
            if (title== "APPRON Ver.7.0")
            {
                pdoc.DocumentName = "新規献立";
            }
            else
            {
                pdoc.DocumentName = Path.GetFileName(title.Replace("APPRON Ver.7.0 -- ", "")).Replace(".amn", "");
            }


            // No handlers are attached yet, and the flag stays cleared until both grids are
            // filled.
            handler_flag = false;
            tabcon = tabControl_Result;
            //<一般集計用DataGridView>
            DataGridView dgvc = new DataGridView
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
                Font=new Font("Yu Gothic UI",9)
            };
            // Column 0 is the include tick. Setting ColumnCount next adds text columns after it,
            // so column i lines up with Parameters.CComp[i] and with column i of each item grid.
            DataGridViewCheckBoxColumn c1 = new DataGridViewCheckBoxColumn();
            dgvc.Columns.Add(c1);

            dgvc.ColumnCount = Parameters.CComp.Count;
            dgvc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
            // Column 1 holds the item name and is left-aligned; every other cell is right-aligned
            // for numbers.
            dgvc.Columns[1].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft;
            //<Columnヘッダー設定>
            char[] f = Parameters.disp_flag.ToCharArray();
            // disp_flag has one character per column, and a '1' shows that column. The loop starts
            // at 1, so the tick column is never hidden or made read-only, while every other column
            // is read-only and only ticks can change.
            for (int i = 1; i < f.Length; i++)
            {
                dgvc.Columns[i].HeaderText = (i == 1) ? "献 立 名" : Parameters.CComp[i].Name;
                dgvc.Columns[i].HeaderCell.ToolTipText = Parameters.CComp[i].Unit;
                dgvc.Columns[i].SortMode = DataGridViewColumnSortMode.NotSortable;
                dgvc.Columns[i].ReadOnly = true;
                dgvc.Columns[i].Visible = f[i] == '1';
            }
            dgvc.ColumnHeadersDefaultCellStyle.BackColor = Color.Linen;
            dgvc.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter;
            dgvc.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing;
            //</Columnヘッダー設定>
            //<行の設定>
            dgvc.RowCount = 2;
            // Row 0 is the grand-total row, filled by Common_Sum; rows 1 to n are items in the
            // order of Parameters.tabC's pages.
            dgvc[1, 0].Value = "【総　計】";
            dgvc[1, 0].Style.Alignment = DataGridViewContentAlignment.MiddleCenter;
            // Row 0 is not made read-only as a row: Mono's grid then keeps even its writable check
            // box out of edit, and its other cells are read-only through their columns.
            dgvc.Rows[0].DefaultCellStyle.BackColor = Color.Ivory;
            // The total row's tick starts set. Changing it copies its state to every item row
            // through DataGridView_Common_CellValueChanged.
            dgvc[0, 0].ReadOnly = false;
            dgvc[0, 0].Value = true;
            tabPage_Common.Controls.Add(dgvc);

            // One row per tab in Parameters.tabC. Row k+1 takes tab k's title and copies columns 2
            // onward from row 0 of that tab's grid, which holds the item's totals, so both grids
            // must share their layout from column 2.
            dgvc.RowCount = Parameters.tabC.TabCount + 1;
            for (int k = 0; k < Parameters.tabC.TabCount; k++)
            {
                dgvc[0, k + 1].Value = true;
                dgvc[1, k + 1].Value = Parameters.tabC.TabPages[k].Text;
                DataGridView dgv = (DataGridView)Parameters.tabC.TabPages[k].Controls[0];
                for (int l = 2; l < dgv.ColumnCount; l++)
                {
                    dgvc[l, k + 1].Value = dgv[l, 0].Value;
                }
            }
            // Fills the grand-total row once all item rows are present. It leaves handler_flag
            // set, which has no effect because no handler is attached yet.
            Common_Sum();
            //<行の設定>
            //</一般集計用DataGridView>
            //<群別集計用DataGridView>
            DataGridView dgvg = new DataGridView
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
                ReadOnly = true,
                Font=new Font("Yu Gothic UI",9)
            };
            // The group grid has no tick column, so every column shifts one to the left: group
            // column c matches Parameters.CComp[c+1] and item-grid column c+1, so group column 1
            // holds CComp[2]. The whole grid is read-only.
            dgvg.ColumnCount = Parameters.CComp.Count - 1;
            dgvg.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
            dgvg.Columns[0].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft;

            //Columnヘッダー設定
            for (int i = 1; i < f.Length; i++)
            {
                // The same visibility flags as the item grid, applied one column to the left.
                dgvg.Columns[i - 1].HeaderText = (i == 1) ? "食 品 群 名" : Parameters.CComp[i].Name;
                dgvg.Columns[i - 1].HeaderCell.ToolTipText = Parameters.CComp[i].Unit;
                dgvg.Columns[i - 1].SortMode = DataGridViewColumnSortMode.NotSortable;
                dgvg.Columns[i - 1].Visible = (f[i] == '1');
            }
            dgvg.Columns[0].HeaderText = "食 品 群 名";
            dgvg.ColumnHeadersDefaultCellStyle.BackColor = Color.Linen;
            dgvg.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter;
            dgvg.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing;
            //Columnヘッダー設定

            //<行の設定>
            dgvg.RowCount = 19;
            dgvg[0, 0].Value = "【総　計】";
            dgvg[0, 0].Style.Alignment = DataGridViewContentAlignment.MiddleCenter;
            dgvg.Rows[0].DefaultCellStyle.BackColor = Color.Ivory;
            // A Form_Index is created only to read the group names from its list box and is then
            // disposed. Each label is numbered from 1, so row N gets "N. " and the Nth name,
            // matching IDs whose two-digit prefix is N.
            Form_Index fi = new Form_Index();
            ListBox lb = (ListBox)fi.Controls.Find("listBox_Index", false)[0];
            for (int j= 0; j < lb.Items.Count; j++)
            {
                dgvg[0, j + 1].Value = (j + 1).ToString() + ". " + lb.Items[j]?.ToString();
            }
            fi.Dispose();
            tabPage_Group.Controls.Add(dgvg);

            //<行の設定>
            //</群別集計用DataGridView>
            handler_flag = true;
            // Attached only after all initial values are written, so filling the grids triggers no
            // handling.
            dgvc.CellValueChanged += new DataGridViewCellEventHandler(DataGridView_Common_CellValueChanged);
            dgvc.CurrentCellDirtyStateChanged += new EventHandler(DataGridView_Common_CurrentCellDirtyStateChanged);
            // Mono never raises CurrentCellDirtyStateChanged; a click on a check box raises
            // CellContentClick once it has toggled, and ending the edit commits the tick.
            dgvc.CellContentClick += (s, ev) => dgvc.EndEdit();
        }

        /// <summary>
        /// Reacts to a committed tick. A change in row 0 writes its value into every item row; each
        /// write raises this handler again for that row, which recolours it and recomputes, and the
        /// row-0 pass then recomputes once more. A change in any other row greys that row when
        /// unticked and recomputes the grand total.
        /// </summary>
        private void DataGridView_Common_CellValueChanged(object sender, DataGridViewCellEventArgs e)
        {
            // Ignores changes made by code while the flag is cleared. Without this, Common_Sum
            // writing row 0 would be taken as a click on the total tick and spread to every row.
            if (!handler_flag) return;
            DataGridView dgv = (DataGridView)sender;
            if(e.RowIndex == 0)
            {
                for(int i = 1; i < dgv.RowCount; i++)
                {
                    dgv[0, i].Value = (bool)dgv[0, e.RowIndex].Value;
                }
            }
            else
            {
                dgv.Rows[e.RowIndex].DefaultCellStyle.ForeColor
                    = ((bool)dgv[0, e.RowIndex].Value ) ? Color.Black : Color.DarkGray; 
            }
            Common_Sum();
        }

        /// <summary>
        /// Commits a check-box edit as soon as it is dirty, so CellValueChanged fires on the click
        /// itself rather than when the current cell changes.
        /// </summary>
        private void DataGridView_Common_CurrentCellDirtyStateChanged(object sender, EventArgs e)
        {
            if (!handler_flag) return;
            DataGridView dgv = (DataGridView)sender;
            if (dgv.IsCurrentCellDirty)
            {
                dgv.CommitEdit(DataGridViewDataErrorContexts.Commit);
            }
        }

        /// <summary>
        /// Recomputes row 0 of the item grid. For each column from 2 it sums the non-null cells of
        /// ticked rows and formats the sum with the Parameters.val_fmt entry chosen by that
        /// column's CComp.Float. If no ticked row has a value, the total is left empty rather than
        /// 0; for example, ticked rows "12.3" and "4.5" with an unticked "7.0" give 16.8 in the
        /// column's format.
        /// </summary>
        private void Common_Sum()
        {
            // Cleared so the row-0 writes below pass through DataGridView_Common_CellValueChanged
            // without effect.
            handler_flag = false;
            DataGridView dgv = (DataGridView)tabPage_Common.Controls[0];
            for (int j = 2; j < dgv.ColumnCount; j++)
            {
                double sum = 0;
                bool allisnull = true;
                for (int i = 1; i < dgv.RowCount; i++)
                {
                    if ((bool)dgv[0, i].Value && dgv[j, i].Value != null)
                    {
                        allisnull = false;
                        // double.Parse accepts the current culture's thousands separators, so
                        // values already formatted with grouping, such as "1,234.5", parse back.
                        sum += double.Parse(dgv[j, i].Value.ToString());
                    }
                }
                dgv[j, 0].Value = (allisnull) ? null : sum.ToString(Parameters.val_fmt[Parameters.CComp[j].Float]);
            }
            handler_flag = true;
        }

        /// <summary>
        /// Recomputes row 0 of the group grid as the plain sum of rows 1 to 18 in each column. No
        /// tick check is needed, because the group rows were built from ticked items only. Column j
        /// is formatted by CComp[j+1] because of the one-column shift.
        /// </summary>
        private void Group_Sum()
        {
            handler_flag = false;
            DataGridView dgv = (DataGridView)tabPage_Group.Controls[0];
            for (int j = 1; j < dgv.ColumnCount; j++)
            {
                bool allisnull=true;
                double sum=0;
                for (int i = 1; i < dgv.RowCount; i++)
                {
                    if (dgv[j, i].Value!= null)
                    {
                        allisnull = false;
                        sum += double.Parse(dgv[j, i].Value.ToString());
                    }
                }
                dgv[j, 0].Value = (allisnull) ? null : sum.ToString(Parameters.val_fmt[Parameters.CComp[j+1].Float]);
            }
            handler_flag = true;
        }

        /// <summary>
        /// Tab 0 shows the QR item, which reads the item grid's grand total. Any other tab hides it
        /// and rebuilds the group grid from the current ticks, so the group figures always follow
        /// the latest selection.
        /// </summary>
        private void TabControl_Result_SelectedIndexChanged(object sender, EventArgs e)
        {
            // This local shadows the tabcon field; both refer to tabControl_Result.
            TabControl tabcon =(TabControl)sender;
            if (tabcon.SelectedIndex == 0)
            {
                MenuItem_Result_File_QR.Visible = true;
                return;
            }
            MenuItem_Result_File_QR.Visible = false;

            DataGridView dgvg= (DataGridView)tabcon.SelectedTab.Controls[0];
            handler_flag = false;
            // Sums by group (rows) and nutrient (columns), one smaller than the group grid in each
            // direction because row 0 and the name column are left out.
            double[,]groupSums = new double[dgvg.RowCount-1, dgvg.ColumnCount-1];
            // noValue starts true and is cleared by any non-null value, so a group and nutrient
            // pair that no dish supplies shows as blank rather than 0.
            bool[,]noValue = new bool[dgvg.RowCount-1, dgvg.ColumnCount-1];
            for (int j= 0; j < dgvg.RowCount-1; j++)
            {
                for (int k = 0; k < dgvg.ColumnCount - 1; k++)
                {
                    noValue[j, k] = true;
                }
            }
            // Tick i+1 in the item grid selects tab i of Parameters.tabC. Within an item grid, row
            // 0 is its total and the last row is skipped, and rows with no ID in column 0 are
            // passed over.
            for (int i=0;i< Parameters.tabC.TabCount; i++)
            {
                if ((bool)((DataGridView)tabcon.TabPages[0].Controls[0])[0, i + 1].Value)
                {
                    DataGridView dgvh= (DataGridView)Parameters.tabC.TabPages[i].Controls[0];
                    for (int j =1; j < dgvh.RowCount-1; j++)
                    {
                        if (dgvh[0, j].Value != null)
                        {
                            for (int k = 2; k < dgvh.ColumnCount; k++)
                            {
                                if (dgvh[k, j].Value != null)
                                {
                                    // The group is the first two characters of the food ID, so an
                                    // ID beginning "05" adds to array row 4, shown in group row 5.
                                    // Item column k maps to array column k-2 and to group column
                                    // k-1.
                                    noValue[int.Parse(dgvh[0, j].Value.ToString().Substring(0, 2)) - 1, k - 2] = false;
                                    groupSums[int.Parse(dgvh[0, j].Value.ToString().Substring(0, 2)) - 1, k - 2]
                                        += double.Parse(dgvh[k, j].Value.ToString());
                                }
                            }
                        }
                    }
                }
            }
            for (int j=0;j<dgvg.RowCount-1; j++)
            {
                for (int k = 0; k < dgvg.ColumnCount - 1; k++)
                {
                    // Writes each sum in the format of CComp[k+2], which is the item column it
                    // came from. Pairs still marked as missing are left blank.
                    dgvg[k + 1, j + 1].Value = (noValue[j, k]) ? null : groupSums[j, k].ToString(Parameters.val_fmt[Parameters.CComp[k+2].Float]);
                }
            }
            // Fills the group grand-total row from the rows just written.
            Group_Sum();
            handler_flag=true;
        }

        /// <summary>
        /// Writes the selected tab's layout to a new workbook through Excel automation. Each ticked
        /// item or food group gets a title row, a header row, a unit row, one row per ingredient
        /// with nutrient formulas and a subtotal row, and a grand-total row comes last. A wait
        /// window runs on a second thread meanwhile, and both the success and the failure path
        /// clear Parameters.running and join that thread.
        /// </summary>
        private void MenuItem_Result_File_Excel_Click(object sender, EventArgs e)
        {
            string title = Parameters.frm_Main.Text;
            string fname;
            // The default name follows the main title. An unsaved menu gives "新規献立.xlsx";
            // otherwise the full path is kept with ".amn" replaced, so "C:\menu\lunch.amn" becomes
            // "C:\menu\lunch.xlsx".
            if (title == "APPRON Ver.7.0")
            {
                fname = "新規献立.xlsx";
            }
            else
            {
                fname = title.Replace("APPRON Ver.7.0 -- ", "");
                fname = fname.Replace(".amn", ".xlsx");
            }
            saveFileDialog_Result.Filter = "xlsxファイル|*.xlsx|すべてのファイル|*.*";
            saveFileDialog_Result.FileName = fname;
            if (saveFileDialog_Result.ShowDialog() == DialogResult.Cancel) return;
            fname = saveFileDialog_Result.FileName;

            //<サブスレッド起動>
            Parameters.p_frm = this;
            // Parameters.p_frm and Parameters.running are set, and the wait thread started, before
            // the automation begins on this thread.
            thread = new Thread(new ThreadStart(ThreadMain));
            Parameters.running = true;
            thread.Start();
            //<サブスレッド起動>
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // dgv starts as the grid of the selected item tab. In the group branch its headers
                // and units head the first group; later groups take them from whichever item grid
                // dgv last pointed to.
                DataGridView dgv = (DataGridView)Parameters.tabC.SelectedTab.Controls[0];
                DataGridView dgv_c = (DataGridView)tabcon.TabPages[0].Controls[0];
                DataGridView dgv_g = (DataGridView)tabcon.TabPages[1].Controls[0];

                Excel.Application xlApp = null;
                Excel.Workbooks xlBooks = null;
                Excel.Workbook xlBook = null;
                Excel.Sheets xlSheets = null;
                Excel.Worksheet xlSheet = null;

                xlApp = new Excel.Application();
                xlBooks = xlApp.Workbooks;
                xlBook = xlBooks.Add(Type.Missing);
                xlSheets = xlBook.Worksheets;
                xlSheet = xlSheets[1] as Excel.Worksheet;

                // Excel stays hidden, and with alerts off SaveAs replaces an existing file without
                // asking.
                xlApp.Visible = false;
                xlApp.DisplayAlerts = false;
                xlApp.StandardFont = "Yu Gothic UI";
                xlApp.StandardFontSize = 10.0;

                FoodProperty food = new FoodProperty();

                //ここから処理
                Programs pgm = new Programs();
                // Sheet rows and columns are 1-based; ridx is the next sheet row to write and
                // moves down as each block is written.
                int ridx = 1;//Excelファイル側の行インデックス
                int cidx;//Excelファイル側の列インデックス
                int ystartridx;
                // Sheet rows of each subtotal, used to build the grand-total formula.
                List<int> subtotalRows = new List<int>();
                if (tabcon.SelectedIndex == 0)
                {
                    for (int i = 0; i < Parameters.tabC.TabCount; i++)
                    {
                        // Only ticked items are exported; tick i+1 belongs to tab i.
                        if ((bool)(dgv_c[0, i + 1].Value))
                        {
                            dgv = (DataGridView)Parameters.tabC.TabPages[i].Controls[0];

                            xlSheet.Cells[ridx, 1] = Parameters.tabC.TabPages[i].Text;
                            ystartridx = ridx;
                            ridx++;
                            cidx = 1;
                            // Header and unit rows list visible item-grid columns only, packed to
                            // the left. Each sheet column gets the number format of its CComp
                            // entry, so the formulas below display like the grid.
                            for (int j = 0; j < dgv.ColumnCount; j++)
                            {
                                if (dgv.Columns[j].Visible)
                                {
                                    xlSheet.Cells[ridx, cidx] = dgv.Columns[j].HeaderText;
                                    xlSheet.Columns[cidx].NumberFormatLocal = Parameters.val_fmt[Parameters.CComp[j].Float];
                                    xlSheet.Cells[ridx + 1, cidx++] = Parameters.CComp[j].Unit;
                                }
                            }
                            xlSheet.Rows[ridx].HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter;
                            xlSheet.Rows[ridx + 1].HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter;
                            ridx += 2;

                            // Grid rows without an ID become empty sheet rows.
                            for (int j = 1; j < dgv.RowCount - 1; j++)
                            {
                                if (dgv[0, j].Value == null) ridx++;
                                else
                                {
                                    // Looks up the food by its ID so its values can go into the
                                    // formulas, which then recompute in the sheet when the amount
                                    // is edited.
                                    food = pgm.GetOneFood(pgm.IDToNum(dgv[0, j].Value.ToString()));
                                    cidx = 1;
                                    for (int k = 0; k < dgv.ColumnCount; k++)
                                    {
                                        if (dgv.Columns[k].Visible)
                                        {
                                            if (k == 0)
                                            {
                                                // The leading apostrophe stores the ID as text, so
                                                // any leading zeros are kept.
                                                xlSheet.Cells[ridx, cidx] ="'" + dgv[k, j].Value.ToString();
                                                xlSheet.Cells[ridx, cidx++].HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter;
                                            }
                                            else if (k == 1 || k == 2)
                                            {
                                                xlSheet.Cells[ridx, cidx++] = dgv[k, j].Value;
                                            }
                                            else if (dgv[k, j].Value == null)
                                            {
                                                cidx++;
                                            }
                                            else
                                            {
                                                // The R1C1 offset 3-cidx always points at sheet
                                                // column 3 of the same row, which holds item-grid
                                                // column 2 when columns 1 and 2 are shown. Item
                                                // column k uses food.Comp[k-3]; at cidx 5, for
                                                // example, the formula is "=RC[-2]*v/100.0", with v
                                                // the food's value. Nutrient cells that are empty in
                                                // the grid stay empty.
                                                xlSheet.Cells[ridx, cidx] = "=RC[" + (3 - cidx).ToString() + "]*" + food.Comp[k - 3].ToString() + "/100.0";
                                                cidx++;
                                            }
                                        }
                                    }
                                    ridx++;
                                }
                            }
                            cidx = 1;
                            for (int j = 0; j < dgv.ColumnCount; j++)
                            {
                                if (dgv.Columns[j].Visible)
                                {
                                    // Columns 0 and 1 copy the item grid's row-0 labels. Each
                                    // nutrient cell gets a SUM only when the item has ingredient
                                    // rows and its total in the item grid is not empty.
                                    if (j <= 1)
                                    {
                                        xlSheet.Cells[ridx, cidx] = dgv[j, 0].Value;
                                        xlSheet.Cells[ridx, cidx++].HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter;
                                    }
                                    else
                                    {
                                        if (dgv.RowCount - 2 > 0 && dgv_c[j, i + 1].Value != null)
                                        {
                                            // The range starts ridx-ystartridx-2 rows up, at the
                                            // unit row, and ends at the row above; SUM ignores the
                                            // unit text. For example, a title at row 1, units at
                                            // row 3, ingredients at rows 4 to 6 and the subtotal
                                            // at row 7 give R[-4]C:R[-1]C.
                                            xlSheet.Cells[ridx, cidx++] = "=sum(R[-" + (ridx - ystartridx - 2).ToString() + "]C:R[-1]C";
                                        }
                                        else cidx++;
                                    }
                                }
                            }
                            subtotalRows.Add(ridx);
                            // The title row and the subtotal row are shaded across the columns
                            // just written; cidx-1 is the last column used.
                            xlSheet.Range[xlSheet.Cells[ystartridx, 1], xlSheet.Cells[ystartridx, cidx - 1]].Interior.Color = Color.PaleGoldenrod;
                            xlSheet.Range[xlSheet.Cells[ridx, 1], xlSheet.Cells[ridx, cidx - 1]].Interior.Color = Color.Linen;
                            ridx++;
                        }
                    }
                    //総計行
                    string sumsent = "=";
                    // Adds the subtotal rows with relative references. Subtotals at rows 7 and 15
                    // with the total at row 16 give "=R[-9]C+R[-1]C".
                    for (int i = 0; i < subtotalRows.Count; i++) sumsent += "R[-" + (ridx - subtotalRows[i]).ToString() + "]C+";
                    sumsent = sumsent.TrimEnd('+');
                    // Starts at sheet column 2 with item-grid column 1, the same place that column
                    // takes in the blocks above, because the tick column has no sheet column.
                    // Totals that are empty in the grid stay blank.
                    cidx = 2;
                    for (int j = 1; j < dgv_c.ColumnCount; j++)
                    {
                        if (dgv_c.Columns[j].Visible)
                        {

                            if (j == 1)
                            {
                                xlSheet.Cells[ridx, cidx] = dgv_c[j, 0].Value;
                                xlSheet.Cells[ridx, cidx++].HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter;
                            }
                            else if (dgv_c[j, 0].Value == null)
                            {
                                cidx++;
                            }
                            else
                            {
                                xlSheet.Cells[ridx, cidx] = sumsent;
                                cidx++;
                            }
                        }
                    }
                    xlSheet.Range[xlSheet.Cells[ridx, 1], xlSheet.Cells[ridx, cidx - 1]].Interior.Color = Color.PowderBlue;
                    //総計行
                    xlSheet.Columns.AutoFit();
                    xlSheet.Columns[1].ColumnWidth = 9;
                }
                else
                {
                    string sent;
                    // One block per food-group row 1 to 18 of the group grid. Each lists, in tab
                    // order, the ingredients of ticked items whose ID starts with group number
                    // i+1.
                    for (int i = 0; i < dgv_g.RowCount - 1; i++)
                    {
                        //食品群の名称
                        xlSheet.Cells[ridx, cidx = 1] = dgv_g[0, i + 1].Value.ToString();
                        ystartridx = ridx;
                        ridx++;

                        cidx = 1;
                        for (int j = 0; j < dgv.ColumnCount; j++)
                        {
                            if (dgv.Columns[j].Visible)
                            {
                                xlSheet.Cells[ridx, cidx] = dgv.Columns[j].HeaderText;
                                xlSheet.Columns[cidx].NumberFormatLocal = Parameters.val_fmt[Parameters.CComp[j].Float];
                                xlSheet.Cells[ridx + 1, cidx++] = Parameters.CComp[j].Unit;
                            }
                        }
                        xlSheet.Rows[ridx].HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter;
                        xlSheet.Rows[ridx + 1].HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter;
                        ridx += 2;

                        for (int j = 0; j < Parameters.tabC.TabCount; j++)
                        {
                            if ((bool)(dgv_c[0, j + 1].Value))
                            {
                                dgv = (DataGridView)Parameters.tabC.TabPages[j].Controls[0];
                                for (int k = 1; k < dgv.RowCount - 1; k++)
                                {
                                    // The ID's first two characters are the group number, so an ID
                                    // starting "05" goes in the block for group row 5 (i = 4).
                                    if (dgv[0, k].Value != null && int.Parse(dgv[0, k].Value.ToString().Substring(0, 2)) == i + 1)
                                    {
                                        food = pgm.GetOneFood(pgm.IDToNum(dgv[0, k].Value.ToString()));
                                        cidx = 1;
                                        for (int l = 0; l < dgv.ColumnCount; l++)
                                        {
                                            if (dgv.Columns[l].Visible)
                                            {
                                                if (l == 0)
                                                {
                                                    xlSheet.Cells[ridx, cidx] = "'" + dgv[l, k].Value.ToString();
                                                    xlSheet.Cells[ridx, cidx++].HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter;
                                                }
                                                else if (l == 1 || l == 2)
                                                {
                                                    xlSheet.Cells[ridx, cidx++] = dgv[l, k].Value;
                                                }
                                                else if (dgv[l, k].Value == null)
                                                {
                                                    cidx++;
                                                }
                                                else
                                                {
                                                    xlSheet.Cells[ridx, cidx] = "=RC[" + (3 - cidx).ToString() + "]*" + food.Comp[l - 3].ToString() + "/100.0";
                                                    cidx++;
                                                }
                                            }
                                        }
                                        ridx++;
                                    }
                                }
                            }
                        }
                        // Group subtotal: the label goes in column 2, and group column j starts at
                        // sheet column 3, in step with item-grid column j+1. Groups whose total is
                        // empty, such as groups with no ingredients, get no formula.
                        cidx = 2;
                        xlSheet.Cells[ridx, cidx] = "【合　計】";
                        xlSheet.Cells[ridx, cidx++].HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter;
                        for (int j = 1; j < dgv_g.ColumnCount; j++)
                        {
                            if (dgv_g.Columns[j].Visible)
                            {
                                if (dgv_g[j, i + 1].Value == null) cidx++;
                                else
                                {
                                    if (ystartridx == ridx - 2) cidx++;
                                    else
                                    {
                                        xlSheet.Cells[ridx, cidx] = "=sum(R[-" + (ridx - ystartridx - 2).ToString() + "]C:R[-1]C";
                                        cidx++;
                                    }
                                }


                            }
                        }
                        // Recorded for the grand total; the title and subtotal rows are shaded as
                        // in the item layout.
                        subtotalRows.Add(ridx);
                        xlSheet.Range[xlSheet.Cells[ystartridx, 1], xlSheet.Cells[ystartridx, cidx - 1]].Interior.Color = Color.PaleGoldenrod;
                        xlSheet.Range[xlSheet.Cells[ridx, 1], xlSheet.Cells[ridx, cidx - 1]].Interior.Color = Color.Linen;
                        ridx++;
                    }
                    // Built in the same way as the item layout's grand total. It is placed from
                    // column 3 for each group column whose grand total is not empty.
                    sent = "=";
                    for (int i = 0; i < subtotalRows.Count; i++) sent += "R[-" + (ridx - subtotalRows[i]).ToString() + "]C+";
                    sent = sent.TrimEnd('+');

                    cidx = 2;
                    xlSheet.Cells[ridx, cidx] = "【総　計】";
                    xlSheet.Cells[ridx, cidx++].HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter;
                    for (int j = 1; j < dgv_g.ColumnCount; j++)
                    {
                        if (dgv_g.Columns[j].Visible)
                        {
                            if (dgv_g[j, 0].Value == null) cidx++;
                            else
                            {
                                xlSheet.Cells[ridx, cidx] = sent;
                                cidx++;
                            }
                        }
                    }
                    xlSheet.Range[xlSheet.Cells[ridx, 1], xlSheet.Cells[ridx, cidx - 1]].Interior.Color = Color.PowderBlue;
                    xlSheet.Columns.AutoFit();
                    xlSheet.Columns[1].ColumnWidth = 9;
                }


                // Saves under the name from the dialog, closes the book without saving again and
                // quits Excel. The COM references are then released in reverse order of
                // acquisition.
                xlBook.SaveAs(fname);
                xlBook.Close(false, Type.Missing, Type.Missing);
                xlApp.Quit();

                Marshal.ReleaseComObject(xlSheet);
                Marshal.ReleaseComObject(xlSheets);
                Marshal.ReleaseComObject(xlBook);
                Marshal.ReleaseComObject(xlBooks);
                Marshal.ReleaseComObject(xlApp);
                xlSheet = null;
                xlSheets = null;
                xlBook = null;
                xlBooks = null;
                xlApp = null;
                // Drops the references and forces a collection, so any remaining runtime callable
                // wrappers are finalized and release their objects.
                GC.Collect();
            }
            catch (Exception ex)
            {
                // Like the success path below, this clears the flag and joins the wait thread
                // before showing the error.
                Parameters.running = false;
                thread.Join();
                thread = null;
                Cursor.Current = Cursors.Default;
                MsgBox.Show(this, "Excelファイルを出力に失敗しました。: " + ex, "ファイル作成", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
            Parameters.running = false;
            thread.Join();
            thread = null;
            Cursor.Current = Cursors.Default;
            MsgBox.Show(this, "Excelファイルを出力しました。", "ファイル作成", MessageBoxButtons.OK, MessageBoxIcon.Information);
        }

        /// <summary>
        /// Runs Form_Wait on this worker thread's own message loop; Application.Run returns when
        /// that form closes.
        /// </summary>
        private void ThreadMain()
        {
            Form_Wait fw = new Form_Wait();
            Application.Run(fw); // (Mono: see Form_Main.ThreadMain)
        }


        /// <summary>
        /// Writes the selected tab's layout as Shift_JIS CSV, with plain values rather than
        /// formulas. The item layout gives, per ticked item, a title line, header line, unit line,
        /// ingredient lines and the item total, then the grand total. The group layout gives, per
        /// group, its title, headers, units, matching ingredient lines and a 【合計】 line, then a 【総計】
        /// line.
        /// </summary>
        private void MenuItem_Result_File_CSV_Click(object sender, EventArgs e)
        {
            string title = Parameters.frm_Main.Text;
            string fname;
            if (title == "APPRON Ver.7.0")
            {
                fname = "新規献立.csv";
            }
            else
            {
                fname = title.Replace("APPRON Ver.7.0 -- ", "");
                fname = fname.Replace(".amn", ".csv");
            }
            saveFileDialog_Result.Filter = "CSVファイル|*.csv|すべてのファイル|*.*";
            saveFileDialog_Result.FileName = fname;
            if (saveFileDialog_Result.ShowDialog() == DialogResult.Cancel) return;
            fname = saveFileDialog_Result.FileName;

            try
            {
                DataGridView dgv = (DataGridView)Parameters.tabC.SelectedTab.Controls[0];
                DataGridView dgv_c = (DataGridView)tabcon.TabPages[0].Controls[0];
                DataGridView dgv_g = (DataGridView)tabcon.TabPages[1].Controls[0];

                string sent;
                string nsent;
                string lsent = "";
                string unitsent = "";
                // Header and unit lines come from the selected item tab's grid and are reused for
                // every block; only visible columns are written.
                for (int i = 0; i < dgv.ColumnCount; i++)
                {
                    if (dgv.Columns[i].Visible) lsent += dgv.Columns[i].HeaderText + ",";
                    if(dgv.Columns[i].Visible) unitsent += Parameters.CComp[i].Unit + ",";
                }
                // TrimEnd removes every trailing comma, so trailing empty fields are dropped here
                // and on every line below, and a line can have fewer fields than the header.
                lsent = lsent.TrimEnd(',');
                unitsent = unitsent.TrimEnd(',');
                if (tabcon.SelectedIndex == 0)
                {
                    using (StreamWriter sw = new StreamWriter(saveFileDialog_Result.FileName, false, Encoding.GetEncoding("Shift_JIS")))
                    {
                        for (int i = 0; i < Parameters.tabC.TabCount; i++)
                        {
                            if ((bool)dgv_c[0, i + 1].Value)
                            {
                                dgv = (DataGridView)Parameters.tabC.TabPages[i].Controls[0];
                                sw.WriteLine(Parameters.tabC.TabPages[i].Text);
                                sw.WriteLine(lsent);
                                sw.WriteLine(unitsent);
                                for (int j = 1; j < dgv.RowCount - 1; j++)
                                {
                                    sent = "";
                                    for (int k = 0; k < dgv.ColumnCount; k++)
                                    {
                                        // An empty cell writes just a separator. Commas inside
                                        // values, such as thousands separators, are removed so
                                        // they cannot split a field, so "1,234.5" is written as
                                        // 1234.5.
                                        if (dgv.Columns[k].Visible)
                                            sent += (dgv[k, j].Value == null) ? "," : dgv[k, j].Value.ToString().Replace(",", "") + ",";
                                    }
                                    sent = sent.TrimEnd(',');
                                    sw.WriteLine(sent);
                                }
                                sent = "";
                                // The item's total row, row 0 of its grid, follows its
                                // ingredients.
                                for (int j = 0; j < dgv.ColumnCount; j++)
                                {
                                    if (dgv.Columns[j].Visible)
                                        sent += (dgv[j, 0].Value == null) ? "," : dgv[j, 0].Value.ToString().Replace(",", "") + ",";
                                }
                                sent = sent.TrimEnd(',');
                                sw.WriteLine(sent);
                            }
                        }
                        // The leading empty field puts the grand total's label under the name
                        // column, because the item grid's tick column is skipped.
                        sent = ",";
                        //一般集計の総計行の出力
                        for (int j = 1; j < dgv_c.ColumnCount; j++)
                        {
                            if (dgv_c.Columns[j].Visible)
                                sent += (dgv_c[j, 0].Value == null) ? "," : dgv_c[j, 0].Value.ToString().Replace(",", "") + ",";
                        }
                        sent = sent.TrimEnd(',');
                        sw.WriteLine(sent);
                        //一般集計の総計行の出力
                    }
                }
                else
                {
                    using (StreamWriter sw = new StreamWriter(saveFileDialog_Result.FileName, false, Encoding.GetEncoding("Shift_JIS")))
                    {

                        // Group rows run from 1 to 18, and an ingredient belongs to group i when
                        // its ID starts with that number, such as "05" for i = 5.
                        for (int i = 1; i < dgv_g.RowCount; i++)
                        {
                            sw.WriteLine(dgv_g[0, i].Value.ToString());
                            sw.WriteLine(lsent);
                            sw.WriteLine(unitsent);
                            for (int j = 0; j < Parameters.tabC.TabCount; j++)
                            {
                                if ((bool)dgv_c[0, j + 1].Value)
                                {
                                    dgv = (DataGridView)Parameters.tabC.TabPages[j].Controls[0];
                                    for (int k = 1; k < dgv.RowCount - 1; k++)
                                    {
                                        if (dgv[0, k].Value != null)
                                        {
                                            if (int.Parse(dgv[0, k].Value.ToString().Substring(0, 2)) == i)
                                            {
                                                sent = "";
                                                for (int l = 0; l < dgv.ColumnCount; l++)
                                                {
                                                    if (dgv.Columns[l].Visible)
                                                        sent += (dgv[l, k].Value == null) ? "," : dgv[l, k].Value.ToString().Replace(",", "") + ",";
                                                }
                                                sent = sent.TrimEnd(',');
                                                sw.WriteLine(sent);
                                            }
                                        }
                                    }
                                }
                            }
                            // The subtotal line starts with an empty ID field and the label in the
                            // name field, and group column j then follows in the place of item
                            // column j+1.
                            nsent = ",【合計】,";
                            for (int j = 1; j < dgv_g.ColumnCount; j++)
                            {
                                if (dgv_g.Columns[j].Visible)
                                    nsent += (dgv_g[j, i].Value == null) ? "," : dgv_g[j, i].Value.ToString().Replace(",", "") + ",";
                            }
                            nsent = nsent.TrimEnd(',');
                            sw.WriteLine(nsent);
                        }
                        nsent = ",【総計】,";
                        for (int j = 1; j < dgv_g.ColumnCount; j++)
                        {
                            if (dgv_g.Columns[j].Visible)
                                nsent += (dgv_g[j, 0].Value == null) ? "," : dgv_g[j, 0].Value.ToString().Replace(",", "") + ",";
                        }
                        nsent = nsent.TrimEnd(',');
                        sw.WriteLine(nsent);
                    }
                }
            }
            catch (Exception ex)
            {
                MsgBox.Show(this, "CSVファイルの出力に失敗しました。: " + ex, "ファイル作成", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
            MsgBox.Show(this, "CSVファイルを出力しました。", "ファイル作成", MessageBoxButtons.OK, MessageBoxIcon.Information);
        }

        /// <summary>
        /// Saves a QR code as a JPEG built from the grand-total row of the item grid. The text is
        /// the contents of qr.txt in Parameters.FileDir, a blank line, "V70," with the chosen file
        /// name, and then the totals at a fixed list of positions joined by "/".
        /// </summary>
        private void MenuItem_Result_File_QR_Click(object sender, EventArgs e)
        {
            // Positions in the item grid's total row, each offset by 3 when read below; their
            // order sets the order of values in the QR text.
            int[] idxs = new int[]{ 2, 5, 8, 78, 7, 14, 12, 53, 35, 42, 43, 45, 48, 51, 17, 18, 19, 22 };

            string title = Parameters.frm_Main.Text;
            string fname;
            if (title == "APPRON Ver.7.0")
            {
                fname = "新規献立QR.jpg";
            }
            else
            {
                fname = title.Replace("APPRON Ver.7.0 -- ", "");
                // For example, "C:\menu\lunch.amn" gives "C:\menu\lunchQR.jpg".
                fname = fname.Replace(".amn", "QR.jpg");
            }
            saveFileDialog_Result.Filter = "JPEGファイル|*.jpg|すべてのファイル|*.*";
            saveFileDialog_Result.FileName = fname;
            if (saveFileDialog_Result.ShowDialog() == DialogResult.Cancel) return;
            fname = saveFileDialog_Result.FileName;
            try
            {
                DotNetBarcode dc = new DotNetBarcode
                {
                    Type = DotNetBarcode.Types.QRCode,
                    QRSetTextType = DotNetBarcode.QRTextTypes.Automatic,
                    QRSetECCRate = DotNetBarcode.QRECCRates.M,
                    QRSetVersion = DotNetBarcode.QRVersions.Automatic,
                    SaveFileType = DotNetBarcode.SaveFileTypes.JPEG
                };
                DataGridView dgv = (DataGridView)tabcon.TabPages[0].Controls[0];
                string temp;
                string sent="";
                // Each line of qr.txt is kept with a CRLF ending, and an empty line then separates
                // it from the data.
                using (StreamReader sr = new StreamReader(Parameters.FileDir + "qr.txt", Encoding.GetEncoding("Shift_JIS")))
                {
                    while ((temp = sr.ReadLine()) != null)
                    {
                        sent += temp + "\r\n";
                    }
                }
                sent += "\r\n";
                // The file name without ".jpg", such as "V70,lunchQR" for lunchQR.jpg.
                sent += "V70," + Path.GetFileName(fname).Replace(".jpg", "") + "\r\n";
                for (int i = 0; i < idxs.Length; i++)
                {
                    // An empty total gives an empty field between slashes; TrimEnd below also
                    // removes any trailing empty fields.
                    sent += dgv[idxs[i] + 3, 0].Value?.ToString() + "/";
                }
                sent = sent.TrimEnd('/');
                dc.QRSave(sent, fname, 4);
            }
            catch (Exception ex)
            {
                MsgBox.Show(this, "JPEGファイルの出力に失敗しました。: " + ex, "ファイル作成", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
            MsgBox.Show(this, "JPEGファイルを出力しました。", "ファイル作成", MessageBoxButtons.OK, MessageBoxIcon.Information);

        }




        /// <summary>
        /// Closing runs Form_Result_FormClosing, which saves the window placement.
        /// </summary>
        private void MenuItem_Result_File_Quit_Click(object sender, EventArgs e)
        {
            Close();
        }

        /// <summary>
        /// Opens the key for writing and stores location and size as integers for Form_Result_Load;
        /// the form is then disposed.
        /// </summary>
        private void Form_Result_FormClosing(object sender, FormClosingEventArgs e)
        {
            RegistryKey regkey = Registry.CurrentUser.OpenSubKey(@"Software\appron70", true);
            regkey.SetValue("result_x", Location.X);
            regkey.SetValue("result_y", Location.Y);
            regkey.SetValue("result_w", Width);
            regkey.SetValue("result_h", Height);
            regkey.Close();
            Dispose();
        }

        /// <summary>
        /// The command list is rebuilt and colIndex reset before each run, because the previous
        /// run, a preview included, leaves colIndex at the end of the list.
        /// </summary>
        private void MenuItem_Result_Print_Print_Click(object sender, EventArgs e)
        {
            if(printDialog_Result.ShowDialog()== DialogResult.OK)
            {
                CollectionCreate();
                colIndex = 0;
                pdoc.Print();
            }
        }

        /// <summary>
        /// Builds the commands for the current tab and starts from the first, as printing does.
        /// </summary>
        private void MenuItem_Result_Print_Preview_Click(object sender, EventArgs e)
        {
            CollectionCreate();
            colIndex = 0;
            // Mono's PrintDialog leaves the document with its status-dialog controller after OK,
            // and Mono's preview prints with such a controller instead of its own.
            pdoc.PrintController = Parameters.printdoc.PrintController;
            using (SelectPrintPreviewDialog spvd = new SelectPrintPreviewDialog())
            {
                spvd.Document = pdoc;
                spvd.AutoClose = true;
                spvd.ShowDialog();
            }
        }

        /// <summary>
        /// Draws one page by consuming collectors from colIndex, one line per command, until the
        /// list ends or the y position passes the printable height; in that case HasMorePages asks
        /// for another page. Column widths are the widest each column shows in any item grid,
        /// scaled together with the font to fill the printable width.
        /// </summary>
        private void Pdoc_PrintPage(object sender, PrintPageEventArgs e)
        {
            try
            {
                float width;
                float height;
                // PaperSize is given in portrait terms, so in landscape the page's vertical extent
                // is the paper width; "width" holds the vertical extent and "height" the
                // horizontal one. With A4 at 827×1169 and margins of 100, portrait gives a
                // printable height of 969 and width of 627, and landscape gives 627 and 969.
                if (pdoc.DefaultPageSettings.Landscape)
                {
                    width = pdoc.DefaultPageSettings.PaperSize.Width;
                    height = pdoc.DefaultPageSettings.PaperSize.Height;
                }
                else
                {
                    width = pdoc.DefaultPageSettings.PaperSize.Height;
                    height = pdoc.DefaultPageSettings.PaperSize.Width;
                }
                float pheight = width - pdoc.DefaultPageSettings.Margins.Top
                        - pdoc.DefaultPageSettings.Margins.Bottom;//印刷可能領域の高さ
                float pwidth = height - pdoc.DefaultPageSettings.Margins.Left
                        - pdoc.DefaultPageSettings.Margins.Right;//印刷可能領域の幅


                float lsmargin = pdoc.DefaultPageSettings.Margins.Left;//印刷可能領域の左端位置
                float tsmargin = pdoc.DefaultPageSettings.Margins.Top;//印刷可能領域の上端位置
                DataGridView dgvsize = (DataGridView)Parameters.tabC.SelectedTab.Controls[0];
                // wsizes is sized from the selected item grid and takes, for each column, the
                // widest visible width over all item grids. Hidden columns stay at 0 and take no
                // space.
                float[] wsizes = new float[dgvsize.ColumnCount];
                for (int i = 0; i < Parameters.tabC.TabCount; i++)
                {
                    dgvsize = (DataGridView)Parameters.tabC.TabPages[i].Controls[0];
                    for (int j = 0; j < dgvsize.ColumnCount; j++)
                    {
                        if (dgvsize.Columns[j].Visible)
                        {
                            wsizes[j] = (wsizes[j] < dgvsize.Columns[j].Width) ? dgvsize.Columns[j].Width : wsizes[j];
                        }
                    }
                }
                float totalwidth = 0;
                for (int i = 0; i < dgvsize.ColumnCount; i++)
                {
                    totalwidth += wsizes[i];
                }
                // One ratio scales both the widths and the font, capped at 12 points. With a
                // printable width of 969, a total of 1500 and a 9-point grid font, the ratio is
                // 0.646 and the font 5.8 points; a total of 500 would give 17.4 points, so the
                // font becomes 12 and the ratio 12/9.
                float ratio = pwidth / totalwidth;
                float fsize = dgvsize.Font.Size * ratio;
                if (fsize > 12)
                {
                    fsize = 12;
                    ratio = 12 / dgvsize.Font.Size;
                }
                Font rgFont = new Font("Yu Gothic UI", fsize);
                // Titles are 1.3 times the body font, and 1.5 units separate lines.
                Font hdFont = new Font("Yu Gothic UI", fsize * 1.3f);
                float lineheight = 1.5f;

                float xpoint = lsmargin;
                float ypoint = tsmargin;
                string[] args;

                DataGridView dgv_c = (DataGridView)tabcon.TabPages[0].Controls[0];
                DataGridView dgv_g = (DataGridView)tabcon.TabPages[1].Controls[0];
                float position;
                float width2;
                // Each pass draws the entry at colIndex and moves ypoint down; xpoint returns to
                // the left margin for every entry.
                while (colIndex < collectors.Count)
                {
                    xpoint = lsmargin;
                    switch (collectors[colIndex][0])
                    {
                        case 'L':
                            e.Graphics.DrawLine(Pens.Black, lsmargin, ypoint, totalwidth * ratio + lsmargin, ypoint);
                            ypoint += lineheight;
                            break;
                        // "M/n" names tab n-1 of Parameters.tabC.
                        case 'M':
                            e.Graphics.DrawString(Parameters.tabC.TabPages[int.Parse(collectors[colIndex].Replace("M/", "")) - 1].Text, hdFont, Brushes.Black, lsmargin, ypoint);
                            ypoint += hdFont.Height + lineheight;
                            break;
                        // "B/n" shows the label of group-grid row n.
                        case 'B':
                            e.Graphics.DrawString(dgv_g[0, int.Parse(collectors[colIndex].Replace("B/", ""))].Value.ToString(), hdFont, Brushes.Black, lsmargin, ypoint);
                            ypoint += hdFont.Height + lineheight;
                            break;
                        case 'H':
                            // Header text comes from the grid of the selected item tab, laid out
                            // with the shared widths.
                            dgvsize = (DataGridView)Parameters.tabC.SelectedTab.Controls[0];
                            for (int i = 0; i < dgvsize.ColumnCount; i++)
                            {
                                if (dgvsize.Columns[i].Visible)
                                {
                                    width = wsizes[i] * ratio;
                                    width2 = e.Graphics.MeasureString(dgvsize.Columns[i].HeaderText, rgFont).Width;
                                    // Headers of the ID and name columns are centred; the others
                                    // are right-aligned to the column edge, so they sit over the
                                    // numbers.
                                    if (i == 0 || i == 1)
                                        position = xpoint + (width - width2) / 2;
                                    else
                                        position = xpoint + (width - width2);
                                    e.Graphics.DrawString(dgvsize.Columns[i].HeaderText, rgFont, Brushes.Black, position, ypoint);
                                    xpoint += width;
                                }
                            }
                            ypoint += rgFont.Height + lineheight;
                            break;
                        case 'U':
                            dgvsize = (DataGridView)Parameters.tabC.SelectedTab.Controls[0];
                            for (int i = 0; i < dgvsize.ColumnCount; i++)
                            {
                                if (dgvsize.Columns[i].Visible)
                                {
                                    width = wsizes[i] * ratio;
                                    // Units are printed, centred, for nutrient columns only;
                                    // columns 0 and 1 stay blank but still take their width.
                                    if (i > 1)
                                    {
                                        width2 = e.Graphics.MeasureString(Parameters.CComp[i].Unit, rgFont).Width;
                                        position = xpoint + (width - width2) / 2;
                                        e.Graphics.DrawString(Parameters.CComp[i].Unit, rgFont, Brushes.Black, position, ypoint);
                                    }
                                    xpoint += width;
                                }
                            }
                            ypoint += rgFont.Height + lineheight;
                            break;
                        case 'S':
                            // "S/n/r" is row r of tab n-1; a row with no ID prints as a blank line
                            // of the same height.
                            args = collectors[colIndex].Split('/');
                            int p = int.Parse(args[1]) - 1;
                            int q = int.Parse(args[2]);
                            dgvsize = (DataGridView)Parameters.tabC.TabPages[p].Controls[0];
                            if (dgvsize[0, q].Value != null)
                            {
                                for (int i = 0; i < dgvsize.ColumnCount; i++)
                                {
                                    if (dgvsize.Columns[i].Visible)
                                    {
                                        switch (i)
                                        {
                                            // The ID is centred, the name left-aligned and numbers
                                            // right-aligned. Empty nutrient cells only advance
                                            // xpoint, so later columns stay in place.
                                            case 0:
                                                width = wsizes[i] * ratio;
                                                width2 = e.Graphics.MeasureString(dgvsize[i, q].Value.ToString(), rgFont).Width;
                                                position = xpoint + (width - width2) / 2;
                                                e.Graphics.DrawString(dgvsize[i, q].Value.ToString(), rgFont, Brushes.Black, position, ypoint);
                                                xpoint += width;
                                                break;
                                            case 1:
                                                e.Graphics.DrawString(dgvsize[i, q].Value.ToString(), rgFont, Brushes.Black, xpoint, ypoint);
                                                xpoint += wsizes[i] * ratio;
                                                break;
                                            default:
                                                if (dgvsize[i, q].Value != null)
                                                {
                                                    width = wsizes[i] * ratio;
                                                    width2 = e.Graphics.MeasureString(dgvsize[i, q].Value.ToString(), rgFont).Width;
                                                    position = xpoint + (width - width2);
                                                    e.Graphics.DrawString(dgvsize[i, q].Value.ToString(), rgFont, Brushes.Black, position, ypoint);
                                                }
                                                xpoint += wsizes[i] * ratio;
                                                break;
                                        }
                                    }
                                }
                            }
                            ypoint += rgFont.Height + lineheight;
                            break;
                        case 'G':
                            // "G/n" prints row 0 of tab n-1, the item total, with its name cell
                            // centred beside an empty ID column.
                            p = int.Parse(collectors[colIndex].Split('/')[1]) - 1;
                            dgvsize = (DataGridView)Parameters.tabC.TabPages[p].Controls[0];
                            for (int i = 0; i < dgvsize.ColumnCount; i++)
                            {
                                if (dgvsize.Columns[i].Visible)
                                {
                                    switch (i)
                                    {
                                        case 0:
                                            width = wsizes[i] * ratio;
                                            xpoint += width;
                                            break;
                                        case 1:
                                            width = wsizes[i] * ratio;
                                            width2 = e.Graphics.MeasureString(dgvsize[i, 0].Value.ToString(), rgFont).Width;
                                            position = xpoint + (width - width2) / 2;
                                            e.Graphics.DrawString(dgvsize[i, 0].Value.ToString(), rgFont, Brushes.Black, position, ypoint);
                                            xpoint += width;
                                            break;
                                        default:
                                            if (dgvsize[i, 0].Value != null)
                                            {
                                                width = wsizes[i] * ratio;
                                                width2 = e.Graphics.MeasureString(dgvsize[i, 0].Value.ToString(), rgFont).Width;
                                                position = xpoint + (width - width2);
                                                e.Graphics.DrawString(dgvsize[i, 0].Value.ToString(), rgFont, Brushes.Black, position, ypoint);
                                            }
                                            xpoint += wsizes[i] * ratio;
                                            break;
                                    }
                                }
                            }
                            ypoint += rgFont.Height + lineheight;
                            break;
                        case 'C':
                            // "C/n" prints group-grid row n. The label is drawn in the name
                            // column, and group column i uses the width of item column i+1 because
                            // of the one-column shift.
                            p = int.Parse(collectors[colIndex].Split('/')[1]);
                            xpoint += wsizes[0] * ratio;
                            width = wsizes[1] * ratio;
                            width2 = e.Graphics.MeasureString("【合　計】", rgFont).Width;
                            position = xpoint + (width - width2) / 2;
                            e.Graphics.DrawString("【合　計】", rgFont, Brushes.Black, position, ypoint);
                            xpoint += width;
                            for (int i = 1; i < dgv_g.ColumnCount; i++)
                            {
                                if (dgv_g.Columns[i].Visible)
                                {
                                    if (dgv_g[i, p].Value != null)
                                    {
                                        width = wsizes[i + 1] * ratio;
                                        width2 = e.Graphics.MeasureString(dgv_g[i, p].Value.ToString(), rgFont).Width;
                                        position = xpoint + (width - width2);
                                        e.Graphics.DrawString(dgv_g[i, p].Value.ToString(), rgFont, Brushes.Black, position, ypoint);
                                    }
                                    xpoint += wsizes[i + 1] * ratio;
                                }
                            }
                            ypoint += rgFont.Height + lineheight;
                            break;
                        case 'T':
                            // Prints row 0 of the item grid on the result form. Its column i is
                            // laid out with the width of item column i, so the tick column takes
                            // the ID column's space.
                            for (int i = 0; i < dgv_c.ColumnCount; i++)
                            {
                                if (dgv_c.Columns[i].Visible)
                                {
                                    switch (i)
                                    {
                                        case 0:
                                            width = wsizes[i] * ratio;
                                            xpoint += width;
                                            break;
                                        case 1:
                                            width = wsizes[i] * ratio;
                                            width2 = e.Graphics.MeasureString(dgv_c[i, 0].Value.ToString(), rgFont).Width;
                                            position = xpoint + (width - width2) / 2;
                                            e.Graphics.DrawString(dgv_c[i, 0].Value.ToString(), rgFont, Brushes.Black, position, ypoint);
                                            xpoint += width;
                                            break;
                                        default:
                                            if (dgv_c[i, 0].Value != null)
                                            {
                                                width = wsizes[i] * ratio;
                                                width2 = e.Graphics.MeasureString(dgv_c[i, 0].Value.ToString(), rgFont).Width;
                                                position = xpoint + (width - width2);
                                                e.Graphics.DrawString(dgv_c[i, 0].Value.ToString(), rgFont, Brushes.Black, position, ypoint);
                                            }
                                            xpoint += wsizes[i] * ratio;
                                            break;
                                    }
                                }
                            }
                            ypoint += rgFont.Height + lineheight;
                            break;
                        case 'X':
                            // Leaves two lines of space between blocks.
                            ypoint += rgFont.Height * 2;
                            break;
                    }
                    colIndex++;
                    // The check comes after colIndex is advanced, so the row that crossed the
                    // limit counts as printed and the next page starts at the next entry; after
                    // the last entry no page follows.
                    if (ypoint > pheight && colIndex < collectors.Count)
                    {
                        e.HasMorePages = true;
                        break;
                    }
                }
                // The fonts are created per page and released here after the page's last entry,
                // including when the loop stops for a page break.
                rgFont.Dispose();
                hdFont.Dispose();
            }
            catch(Exception ex)
            {
                // On any error the message is shown and no further pages are requested.
                MsgBox.Show(this, "印刷出力に失敗しました。: " + ex, "印刷", MessageBoxButtons.OK, MessageBoxIcon.Error);
                e.HasMorePages = false;
            }
        }

        /// <summary>
        /// Rebuilds collectors for the selected tab so Pdoc_PrintPage can draw it in order. The
        /// item layout gives, per ticked item, "L", "M/n", "L", "H", "U", "L", one "S/n/r" per grid
        /// row between its total row and its last row, then "L", "G/n", "L", "X", and ends with
        /// "L", "T", "L". One ticked item with two ingredient rows, for example, gives 15 entries.
        /// </summary>
        public void CollectionCreate()
        {
            collectors.Clear();
            if (tabcon.SelectedIndex == 0)
            {
                DataGridView gdv_c = (DataGridView)tabcon.SelectedTab.Controls[0];
                // Row i of the item grid is tab i-1, so n in the commands is i, the 1-based tab
                // number that the print handler turns back into i-1.
                for (int i = 1; i < gdv_c.RowCount; i++)
                {
                    if ((bool)gdv_c[0, i].Value)
                    {
                        DataGridView dgv = (DataGridView)Parameters.tabC.TabPages[i - 1].Controls[0];

                        collectors.Add("L");
                        collectors.Add("M/" + i.ToString());
                        collectors.Add("L");
                        collectors.Add("H");
                        collectors.Add("U");
                        collectors.Add("L");
                        // Every row is listed, including rows without an ID, which print as blank
                        // lines.
                        for (int j = 1; j < dgv.RowCount - 1; j++)
                        {
                            collectors.Add("S/" + i.ToString() + "/" + j.ToString());

                        }
                        collectors.Add("L");
                        collectors.Add("G/" + i.ToString());
                        collectors.Add("L");
                        collectors.Add("X");
                    }
                }
                collectors.Add("L");
                collectors.Add("T");
                collectors.Add("L");
            }
            else
            {
                DataGridView dgv_c = (DataGridView)tabcon.TabPages[0].Controls[0];
                DataGridView dgv_g = (DataGridView)tabcon.TabPages[1].Controls[0];
                // Group layout: one block per group row j, listing only ticked items' ingredients
                // whose ID starts with j. A group with no ingredients still gets its heading, its
                // column rows and an empty subtotal.
                for (int j = 1; j < dgv_g.RowCount; j++)
                {
                    collectors.Add("L");
                    collectors.Add("B/" + j.ToString());
                    collectors.Add("L");
                    collectors.Add("H");
                    collectors.Add("U");
                    collectors.Add("L");

                    for (int i = 0; i < Parameters.tabC.TabCount; i++)
                    {
                        if ((bool)dgv_c[0, i + 1].Value)
                        {
                            DataGridView dgv = (DataGridView)Parameters.tabC.TabPages[i].Controls[0];
                            for (int k = 1; k < dgv.RowCount - 1; k++)
                            {
                                if (dgv[0, k].Value != null)
                                {
                                    if (int.Parse(dgv[0, k].Value.ToString().Substring(0, 2)) == j)
                                    {
                                        // Tab numbers are stored 1-based as i+1, matching "S/n/r"
                                        // in the item layout.
                                        collectors.Add("S/" + (i + 1).ToString() + "/" + k.ToString());
                                    }
                                }
                            }
                        }
                    }
                    collectors.Add("L");
                    collectors.Add("C/" + j.ToString());
                    collectors.Add("L");
                    collectors.Add("X");
                }
                // The grand total ends both layouts.
                collectors.Add("L");
                collectors.Add("T");
                collectors.Add("L");

            }
        }
    }
}
