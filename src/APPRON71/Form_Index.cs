/*
 * Shows the food groups and opens the food list form for the chosen one, sharing that form through
 * Parameters.frm_food. A selection sets Parameters.fgroup and then the group number on that form,
 * whose setter fills its list. Position and always-on-top state come from the IndexFrm section of
 * the ini file on load. They are saved on close, after the food list form has been closed.
 */
using System;
using System.Windows.Forms;
using IniParser;
using IniParser.Model;
using System.Drawing;

namespace APPRON71
{
    public partial class Form_Index : Form
    {
        /// <summary>
        /// フォーム初期化
        /// </summary>
        public Form_Index()
        {
            InitializeComponent();
        }

        private void Form_Index_Load(object sender, EventArgs e)
        {
            IniData ini = new FileIniDataParser().ReadFile(Parameters.iniFileDir);

            this.Location = new Point(int.Parse(ini["IndexFrm"]["X"]), int.Parse(ini["IndexFrm"]["Y"]));
            // int.Parse throws if a key is missing or not a number.
            this.TopMost = int.Parse(ini["IndexFrm"]["TopMost"]) == 1;
            this.checkBox_Index.Checked = this.TopMost;
        }

        /// <summary>
        /// 「選択」ボタンが押された時に食品一覧を展開
        /// </summary>
        private void Button_SelectIndex_Click(object sender, EventArgs e)
        {
            ListBox_Index_DoubleClick(sender, e);

        }

        private void ListBox_Index_DoubleClick(object sender, EventArgs e)
        {
            // 何にも選択されていないとき
            if (listBox_Index.SelectedIndex == -1)
            {
                return;
            }

            // Form_Foodのインスタンスが無いか破棄済みなら作り直す
            if (Parameters.frm_food == null || Parameters.frm_food.IsDisposed)
            {
                // One instance is reused while it lives; after it closes it is disposed and
                // replaced here.
                Parameters.frm_food = new Form_Food();
            }


            // 選択された食品群をForm_Foodに設定
            Parameters.fgroup = (string)listBox_Index.SelectedItem;
            // fgroup, set on the line above, must come before Idx because the setter copies it
            // into the title. The list position is used as the group number, so the list order
            // must match Parameters.GroupNum.
            Parameters.frm_food.Idx = listBox_Index.SelectedIndex;

            Parameters.frm_food.Show();
        }

        private void CheckBox_Index_CheckedChanged(object sender, EventArgs e)
        {
            this.TopMost = checkBox_Index.Checked;
        }

        /// <summary>
        /// 「キャンセル」ボタンが押された時にフォームを閉じる
        /// </summary>
        private void Button_SelectCancel_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void Form_Index_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Form_Foodが残っていたら閉じる
            if (Parameters.frm_food != null && !Parameters.frm_food.IsDisposed)
            {
                // Closing the food list here also saves its own window settings.
                Parameters.frm_food.Close();
            }

            FileIniDataParser parser = new FileIniDataParser();

            // Reading the file first keeps its other sections when it is written back.
            IniData ini = parser.ReadFile(Parameters.iniFileDir);

            ini["IndexFrm"]["X"] = this.Location.X.ToString();
            ini["IndexFrm"]["Y"] = this.Location.Y.ToString();
            ini["IndexFrm"]["TopMost"] = (this.TopMost ? 1 : 0).ToString();

            parser.WriteFile(Parameters.iniFileDir, ini, null);

            this.Dispose();
        }

        /// <summary>
        /// [Enter]と[Esc]を「選択」と「キャンセル」に対応させる
        /// </summary>
        private void ListBox_Index_KeyDown(object sender, KeyEventArgs e)
        {
            switch (e.KeyCode)
            {
                case Keys.Enter:
                    button_SelectIndex.PerformClick();
                    break;
                case Keys.Escape:
                    button_SelectCancel.PerformClick();
                    break;
            }
        }
    }
}
