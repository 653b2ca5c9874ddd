/*
 * Lists the foods of one group and adds the chosen food to the grid on the selected tab. The foods
 * of all groups are stored back to back in Parameters.FoodName, and Parameters.GroupNum gives the
 * count for each group. Both the list and the selection therefore turn a group number into an
 * offset by summing the counts of the groups before it. Position, size and always-on-top state are
 * read from the FoodFrm section of the ini file on load and written back when the form closes.
 */
using System;
using System.Windows.Forms;
using IniParser;
using IniParser.Model;
using System.Drawing;

namespace APPRON71
{
    public partial class Form_Food : Form
    {
        // idxの設定・読み取をプロパティを使って行う

        // インデックス（基本形・他形式を問わず）
        private int idx;

        // インデックスの設定・取得用
        public int Idx
        {
            get
            {
                return idx;
            }
            // Setting Idx rebuilds the list, so it must be set after the form is created and after
            // Parameters.fgroup, which becomes the title.
            set
            {
                idx = value;

                // 食品群行のリストボックスの内容を該当食品名リストにする
                listBox_Food.Items.Clear();

                // 配列のインデックスと食品群の数の数え上げ
                int index = 0;
                // Example: if GroupNum starts with {3, 5}, Idx 1 gives index 3 and the list shows
                // FoodName[3] to FoodName[7].
                for (int i = 0; i < idx; i++)
                {
                    index += Parameters.GroupNum[i];
                }


                for (int i = index; i < index + Parameters.GroupNum[idx]; i++)
                {
                    listBox_Food.Items.Add(Parameters.FoodName[i]);
                }

                this.Text = Parameters.fgroup;
            }
        }

        /// <summary>
        /// フォームが開かれた時に実行
        /// </summary>
        public Form_Food()
        {
            InitializeComponent();
        }

        private void Form_Food_Load(object sender, EventArgs e)
        {
            IniData ini = new FileIniDataParser().ReadFile(Parameters.iniFileDir);

            // int.Parse throws if any of these keys is missing or not a number.
            this.Location = new Point(int.Parse(ini["FoodFrm"]["X"]), int.Parse(ini["FoodFrm"]["Y"]));
            this.Width = int.Parse(ini["FoodFrm"]["Width"]);
            this.Height = int.Parse(ini["FoodFrm"]["Height"]);
            this.TopMost = int.Parse(ini["FoodFrm"]["TopMost"]) == 1;
            this.checkBox_Food.Checked = this.TopMost;
        }

        /// <summary>
        /// 「選択」ボタンが押された時に調理食品を追加する
        /// </summary>
        private void Button_FoodSelect_Click(object sender, EventArgs e)
        {
            // もともとダブルクリック時の操作だったものをサブメソッドにしたため、
            // クリック時はそのメソッドを呼び出すだけ
            ListBox_Food_DoubleClick(sender, e);
        }

        private void ListBox_Food_DoubleClick(object sender, EventArgs e)
        {
            DataGridView dataGridView = (DataGridView)Parameters.tabC.SelectedTab.Controls[0];

            // なにも項目が選択されていないときは何もしない
            if (listBox_Food.SelectedIndex == -1)
            {
                return;
            }

            // The same offset as in the Idx setter turns the row in this list into a position
            // across all groups.
            int index = listBox_Food.SelectedIndex;

            // 配列のインデックスと食品群の数の数え上げ
            for (int i = 0; i < idx; i++)
            {
                index += Parameters.GroupNum[i];
            }

            // Adds the food with the value 100, then refreshes the sums of the current grid and
            // the status, and marks the data as edited.
            Programs.SetOneFood(Programs.GetOneFood(index), 100);

            // 表示の更新
            Programs.SumUpdate(dataGridView);
            Programs.StatusUpdate();
            Parameters.edit_flag = true;
        }

        /// <summary>
        /// 画面の最上位表示のチェックボックスの制御
        /// </summary>
        private void CheckBox_Food_CheckedChanged(object sender, EventArgs e)
        {
            this.TopMost = checkBox_Food.Checked;
        }

        /// <summary>
        /// 「キャンセル」ボタンが押された時に実行
        /// </summary>
        private void Button_FoodCancel_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void Form_Food_FormClosing(object sender, FormClosingEventArgs e)
        {
            FileIniDataParser parser = new FileIniDataParser();

            // Reading the file first keeps its other sections when it is written back.
            IniData ini = parser.ReadFile(Parameters.iniFileDir);

            ini["FoodFrm"]["X"] = this.Location.X.ToString();
            ini["FoodFrm"]["Y"] = this.Location.Y.ToString();
            ini["FoodFrm"]["Width"] = this.Width.ToString();
            ini["FoodFrm"]["Height"] = this.Height.ToString();
            ini["FoodFrm"]["TopMost"] = (this.TopMost ? 1 : 0).ToString();

            parser.WriteFile(Parameters.iniFileDir, ini, null);

            // Form_Index checks IsDisposed and builds a new instance on the next selection.
            this.Dispose();
        }

        /// <summary>
        /// [Enter]と[Esc]を「選択」と「キャンセル」に対応させる
        /// </summary>
        private void ListBox_Food_KeyDown(object sender, KeyEventArgs e)
        {
            switch (e.KeyCode)
            {
                case Keys.Enter:
                    button_FoodSelect.PerformClick();
                    break;
                case Keys.Escape:
                    button_FoodCancel.PerformClick();
                    break;
            }
        }

        private void Form_Food_SizeChanged(object sender, EventArgs e)
        {
            // Keeps the controls pinned to the bottom edge: at height 500 the buttons sit at 405,
            // the check box at 440, and the list is 394 tall.
            button_FoodSelect.Top = button_FoodCancel.Top = this.Height - 95;
            checkBox_Food.Top = this.Height - 60;
            listBox_Food.Height = this.Height - 106;
        }
    }
}
