/*
 * Lets the user choose which component columns are shown in every tab's grid, using the shared
 * Parameters.disp_flag string, where each '1' or '0' stands for one column. Load turns the
 * characters from index 4 onward into checkbox items. OK rebuilds the string, puts a fixed
 * four-character head in front and applies it to the columns of each tab's first control. Cancel,
 * Enter and Escape close the dialog, the keys through the buttons.
 */
using System;
using System.Windows.Forms;

namespace APPRON71
{
    public partial class Form_DispSet : Form
    {
        public Form_DispSet()
        {
            InitializeComponent();
        }

        /// <summary>
        /// フォームが開かれた時に実行
        /// </summary>
        private void Form_DispSet_Load(object sender, EventArgs e)
        {
            // 表示成分をチェックで設定
            char[] disp_flag = Parameters.disp_flag.ToCharArray();
            // The item number is i - 4, so flag position 4 becomes list item 0; this mapping must
            // match the one used when the flag is rebuilt on OK.
            for (int i = 4; i < disp_flag.Length; i++)
            {
                if (i == 4 || i == 5)
                {
                    // 先頭の2成分には単位を付ける
                    checkedListBox_DispSet.Items.Add(Parameters.CComp[i].Name + "(" + Parameters.CComp[i].Unit + ")");
                }
                else
                {
                    checkedListBox_DispSet.Items.Add(Parameters.CComp[i].Name);
                }

                if (disp_flag[i] == '1')
                {
                    checkedListBox_DispSet.SetItemChecked(i - 4, true);
                }
            }
        }

        /// <summary>
        /// 「キャンセル」ボタンが押された時に実行
        /// </summary>
        private void Button_Cancel_DispSet_Click(object sender, EventArgs e)
        {
            // Closes without touching Parameters.disp_flag, so no column visibility changes.
            this.Dispose();
        }

        /// <summary>
        /// 「OK」ボタンが押された時に実行
        /// </summary>
        private void Button_OK_DispSet_Click(object sender, EventArgs e)
        {
            char[] disp_flag_char = new char[checkedListBox_DispSet.Items.Count];

            // 各項目の数だけfor文で回す
            for (int i = 0; i < checkedListBox_DispSet.Items.Count; i++)
            {
                // 項目がチェックされていたとき‘1’を、
                // それ以外のとき‘0’を設定する
                disp_flag_char[i] = checkedListBox_DispSet.GetItemChecked(i) ? '1' : '0';
            }
            string disp_flag_string = new string(disp_flag_char);
            // The first four columns are not offered in the list and are always set to "1110"; for
            // example, checks on, off, on give "101" and the stored flag "1110101".
            disp_flag_string = "1110" + disp_flag_string;

            // An identical flag leaves the grids as they are.
            if (Parameters.disp_flag == disp_flag_string)
            {
                this.Dispose();
                return;
            }

            Parameters.disp_flag = disp_flag_string;

            char[] disp_flag = Parameters.disp_flag.ToCharArray();
            for (int i = 0; i < Parameters.tabC.TabCount; i++)
            {
                DataGridView dataGridView = (DataGridView)Parameters.tabC.TabPages[i].Controls[0];
                for (int j = 0; j < dataGridView.ColumnCount; j++)
                {
                    // Column j follows character j, so in the example above columns 3 and 5 are
                    // hidden; no grid may have more columns than the flag has characters.
                    dataGridView.Columns[j].Visible = (disp_flag[j] == '1');
                }
            }

            this.Dispose();
        }

        /// <summary>
        /// [Enter]と[Esc]を「OK」と「キャンセル」に対応させる
        /// </summary>
        private void CheckedListBox_DispSet_KeyDown(object sender, KeyEventArgs e)
        {
            switch (e.KeyCode)
            {
                case Keys.Enter:
                    button_OK_DispSet.PerformClick();
                    break;
                case Keys.Escape:
                    button_Cancel_DispSet.PerformClick();
                    break;
            }
        }
    }
}
