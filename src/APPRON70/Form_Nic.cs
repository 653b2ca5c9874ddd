/*
 * A borderless popup list of food names, opened beside the current cell of the grid on the
 * selected tab. The Nics setter fills the list from slash-separated, 1-based indices into
 * Parameters.FoodName, and Load sizes and places the popup from that content, so Nics must be set
 * before the form is shown. Double-click or Enter stores the chosen index in Parameters.nicnum and
 * closes with OK; Escape closes with Cancel.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace APPRON70
{
    public class Form_Nic : Form
    {
        string nics;

        public string Nics
        {
            get => nics;
            set
            {
                nics = value;
                listBox_Nic.Items.Clear();
                // Each token is a 1-based index, so "3/7" lists FoodName[2] and FoodName[6]; smax
                // keeps the longest name's length for the width set in Load.
                foreach (string s in nics.Split('/'))
                {
                    if (smax < Parameters.FoodName[int.Parse(s) - 1].Length) smax = Parameters.FoodName[int.Parse(s) - 1].Length;
                    listBox_Nic.Items.Add(Parameters.FoodName[int.Parse(s) - 1]);
                }
            }
        }

        private void Form_Nic_Load(object sender, EventArgs e)
        {
            int c = listBox_Nic.Items.Count;
            // At most 15 rows drive the height: 4 items at 15-pixel rows give (4+1)*15 = 75.
            c = c > 15 ? 15 : c;
            int h = listBox_Nic.ItemHeight;
            Height = (c + 1) * h;
            listBox_Nic.SelectedIndex = 0;
            // 親フォームからアクティブなセルの位置情報（デスクトップからの相対座標）を取得
            DataGridView dg = (DataGridView)Parameters.tabC.SelectedTab.Controls[0];
            Rectangle rct = dg.GetCellDisplayRectangle(dg.CurrentCell.ColumnIndex, dg.CurrentCell.RowIndex, false);
            Location = dg.PointToScreen(rct.Location);
            Left += rct.Width; // 右側に移動
            // Roughly 11 pixels per character of the longest name.
            Width = smax * 11;
        }

        public int smax;

        private IContainer components;
        private ListBox listBox_Nic;

        public Form_Nic()
        {
            InitializeComponent();
        }

        private void ListBox_Nic_MouseDoubleClick(object sender, MouseEventArgs e)
        {
            // The list keeps the token order, so the selected row's index picks the same token,
            // converted to 0-based.
            Parameters.nicnum = int.Parse(nics.Split('/')[listBox_Nic.SelectedIndex]) - 1;
            this.DialogResult = DialogResult.OK;
            this.Dispose();
        }

        private void ListBox_Nic_KeyDown(object sender, KeyEventArgs e)
        {
            switch (e.KeyCode)
            {
            case Keys.Enter:
                if (listBox_Nic.SelectedIndex == -1) return;
                // Both arguments go unused by the handler, so null is passed for the mouse event.
                ListBox_Nic_MouseDoubleClick(sender, null);
                break;
            case Keys.Escape:
                this.DialogResult = DialogResult.Cancel;
                this.Dispose();
                break;

            }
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
            listBox_Nic = new ListBox();
            SuspendLayout();
            listBox_Nic.BackColor = Color.Snow;
            listBox_Nic.BorderStyle = BorderStyle.None;
            listBox_Nic.Dock = DockStyle.Fill;
            listBox_Nic.FormattingEnabled = true;
            listBox_Nic.ItemHeight = 15;
            listBox_Nic.Location = new Point(0, 0);
            listBox_Nic.Name = "listBox_Nic";
            listBox_Nic.Size = new Size(220, 95);
            listBox_Nic.TabIndex = 0;
            listBox_Nic.KeyDown += new KeyEventHandler(ListBox_Nic_KeyDown);
            listBox_Nic.MouseDoubleClick += new MouseEventHandler(ListBox_Nic_MouseDoubleClick);
            AutoScaleDimensions = new SizeF(7F, 15F);
            AutoScaleMode = AutoScaleMode.Font;
            ClientSize = new Size(220, 95);
            ControlBox = false;
            Controls.Add(listBox_Nic);
            Font = new Font("Yu Gothic UI", 9F, FontStyle.Regular, GraphicsUnit.Point, 128);
            FormBorderStyle = FormBorderStyle.None;
            Margin = new Padding(3, 4, 3, 4);
            MaximizeBox = false;
            MinimizeBox = false;
            Name = "Form_Nic";
            ShowIcon = false;
            ShowInTaskbar = false;
            SizeGripStyle = SizeGripStyle.Hide;
            Load += new EventHandler(Form_Nic_Load);
            ResumeLayout(false);
        }
    }
}
