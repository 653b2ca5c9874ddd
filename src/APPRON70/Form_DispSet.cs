/*
 * Lets the user choose which component columns are shown in the grid on every tab, using the
 * shared string Parameters.disp_flag, which holds one '1' or '0' per column. On load, the flags
 * from index 4 onward become check-list items, ticked where the flag is '1'. OK rebuilds the
 * string behind a fixed four-character prefix. If the result differs, it stores the string and
 * sets every grid column's visibility from the character at that column's index. Enter and Escape
 * in the list trigger OK and Cancel.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace APPRON70
{
    public class Form_DispSet : Form
    {
        private IContainer components;
        private Button button_OK_DispSet;
        private Button button_Cancel_DispSet;
        private CheckedListBox checkedListBox_DispSet;

        public Form_DispSet()
        {
            InitializeComponent();
        }

        private void Form_DispSet_Load(object sender, EventArgs e)
        {
            // The first four flags are never offered, so list item k stands for flag index and
            // CComp index k+4; for example, flag 6 becomes item 2.
            char[] ch = Parameters.disp_flag.ToCharArray();
            for (int i = 4; i < ch.Length; i++)
            {
                // Only CComp entries 4 and 5 have their unit appended in parentheses.
                if (i == 4 || i == 5)
                {
                    checkedListBox_DispSet.Items.Add(Parameters.CComp[i].Name + "(" + Parameters.CComp[i].Unit + ")");
                }
                else
                {
                    checkedListBox_DispSet.Items.Add(Parameters.CComp[i].Name);
                }
                if (ch[i] == '1')
                {
                    checkedListBox_DispSet.SetItemChecked(i - 4, true);
                }
            }
        }

        private void Button_Cancel_DispSet_Click(object sender, EventArgs e)
        {
            // Close, not Dispose: under Mono a modal dialog that disposes itself leaves its owner disabled.
            Close();
        }

        private void Button_OK_DispSet_Click(object sender, EventArgs e)
        {
            char[] ch = new char[checkedListBox_DispSet.Items.Count];
            for (int i = 0; i < checkedListBox_DispSet.Items.Count; i++)
            {
                ch[i] = (checkedListBox_DispSet.GetItemChecked(i) ? '1' : '0');
            }
            string st = new string(ch);
            // The prefix always shows the first three columns and hides the fourth, whatever they
            // were before; ticks 1,0,1 give "1110101".
            st = "1110" + st;
            // An unchanged string leaves every grid as it is.
            if (Parameters.disp_flag == st)
            {
                Close();
                return;
            }
            Parameters.disp_flag = st;
            char[] flags = Parameters.disp_flag.ToCharArray();
            for (int i = 0; i < Parameters.tabC.TabCount; i++)
            {
                // Each tab page's first control is taken as its grid, and column j follows flag j.
                DataGridView dataGridView = (DataGridView)Parameters.tabC.TabPages[i].Controls[0];
                for (int j = 0; j < dataGridView.ColumnCount; j++)
                {
                    dataGridView.Columns[j].Visible = (flags[j] == '1');
                }
            }
            Close();
        }

        private void CheckedListBox_DispSet_KeyDown(object sender, KeyEventArgs e)
        {
            Keys keyCode = e.KeyCode;
            if (keyCode == Keys.Return)
            {
                button_OK_DispSet.PerformClick();
                return;
            }
            if (keyCode != Keys.Escape)
            {
                return;
            }
            button_Cancel_DispSet.PerformClick();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            ComponentResourceManager resources = new ComponentResourceManager(typeof(Form_DispSet));
            button_OK_DispSet = new Button();
            button_Cancel_DispSet = new Button();
            checkedListBox_DispSet = new CheckedListBox();
            SuspendLayout();
            button_OK_DispSet.Location = new Point(12, 408);
            button_OK_DispSet.Name = "button_OK_DispSet";
            button_OK_DispSet.Size = new Size(84, 32);
            button_OK_DispSet.TabIndex = 1;
            button_OK_DispSet.Text = "OK";
            button_OK_DispSet.UseVisualStyleBackColor = true;
            button_OK_DispSet.Click += new EventHandler(Button_OK_DispSet_Click);
            button_Cancel_DispSet.Location = new Point(111, 408);
            button_Cancel_DispSet.Name = "button_Cancel_DispSet";
            button_Cancel_DispSet.Size = new Size(84, 32);
            button_Cancel_DispSet.TabIndex = 2;
            button_Cancel_DispSet.Text = "キャンセル";
            button_Cancel_DispSet.UseVisualStyleBackColor = true;
            button_Cancel_DispSet.Click += new EventHandler(Button_Cancel_DispSet_Click);
            checkedListBox_DispSet.Dock = DockStyle.Top;
            checkedListBox_DispSet.FormattingEnabled = true;
            checkedListBox_DispSet.Location = new Point(0, 0);
            checkedListBox_DispSet.Name = "checkedListBox_DispSet";
            checkedListBox_DispSet.Size = new Size(207, 400);
            checkedListBox_DispSet.TabIndex = 0;
            checkedListBox_DispSet.KeyDown += new KeyEventHandler(CheckedListBox_DispSet_KeyDown);
            AutoScaleDimensions = new SizeF(7f, 15f);
            AutoScaleMode = AutoScaleMode.Font;
            ClientSize = new Size(207, 452);
            Controls.Add(checkedListBox_DispSet);
            Controls.Add(button_Cancel_DispSet);
            Controls.Add(button_OK_DispSet);
            Font = new Font("Yu Gothic UI", 9f, FontStyle.Regular, GraphicsUnit.Point, (byte)128);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            Icon = (Icon)resources.GetObject("$this.Icon");
            Margin = new Padding(3, 4, 3, 4);
            MaximizeBox = false;
            MinimizeBox = false;
            Name = "Form_DispSet";
            StartPosition = FormStartPosition.CenterParent;
            Text = "表示成分選択";
            Load += new EventHandler(Form_DispSet_Load);
            ResumeLayout(false);
        }
    }
}
