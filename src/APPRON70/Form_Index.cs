/*
 * Shows a fixed list of food groups and opens the food list for the chosen group. A single
 * Form_Food is shared through Parameters.frm_food: it is reused while alive and recreated once
 * disposed. The list position is passed as the group number, so the item order must match the
 * order of Parameters.GroupNum. Closing this window also closes the food list. The window's
 * position and always-on-top state are kept in the current user's registry.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace APPRON70
{
    public class Form_Index : Form
    {
        private IContainer components;
        private ListBox listBox_Index;
        private Button button_SelectIndex;
        private Button button_SelectCancel;
        private CheckBox checkBox_Index;

        public Form_Index()
        {
            InitializeComponent();
        }

        private void Form_Index_Load(object sender, EventArgs e)
        {
            Microsoft.Win32.RegistryKey registryKey = Microsoft.Win32.Registry.CurrentUser;
            registryKey = registryKey.OpenSubKey("software\\appron70");
            Location = new Point((int)registryKey.GetValue("index_x", 600), (int)registryKey.GetValue("index_y", 150));
            TopMost = ((int)registryKey.GetValue("index_m", 1) == 1);
            registryKey.Close();
            // Syncs the checkbox with the restored state; its handler then sets TopMost to the
            // same value.
            checkBox_Index.Checked = TopMost;
        }

        private void Button_SelectIndex_Click(object sender, EventArgs e)
        {
            ListBox_Index_DoubleClick(sender, e);
        }

        private void ListBox_Index_DoubleClick(object sender, EventArgs e)
        {
            if (listBox_Index.SelectedIndex == -1)
            {
                return;
            }
            // Creates a new Form_Food only when there is none or the previous one disposed itself
            // on closing.
            if (Parameters.frm_food == null || Parameters.frm_food.IsDisposed)
            {
                Parameters.frm_food = new Form_Food();
            }
            // This must come before Idx, because the Idx setter reads fgroup to set the window
            // title.
            Parameters.fgroup = (string)listBox_Index.SelectedItem;
            Parameters.frm_food.Idx = listBox_Index.SelectedIndex;
            // The list is shown non-modally, so both windows stay usable; picking another group
            // refills the same window.
            Parameters.frm_food.Show();
        }

        private void CheckBox_Index_CheckedChanged(object sender, EventArgs e)
        {
            TopMost = checkBox_Index.Checked;
        }

        private void Button_SelectCancel_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void Form_Index_FormClosing(object sender, FormClosingEventArgs e)
        {
            // The food list is closed first, and its own FormClosing saves its settings and
            // disposes it.
            if (Parameters.frm_food != null && !Parameters.frm_food.IsDisposed)
            {
                Parameters.frm_food.Close();
            }
            Microsoft.Win32.RegistryKey registryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\\appron70", true);
            registryKey.SetValue("index_x", Location.X);
            registryKey.SetValue("index_y", Location.Y);
            registryKey.SetValue("index_m", (TopMost ? 1 : 0));
            registryKey.Close();
            // Disposing after saving makes IsDisposed true for this form.
            Dispose();
        }

        private void ListBox_Index_KeyDown(object sender, KeyEventArgs e)
        {
            Keys keyCode = e.KeyCode;
            if (keyCode == Keys.Return)
            {
                button_SelectIndex.PerformClick();
                return;
            }
            if (keyCode != Keys.Escape)
            {
                return;
            }
            button_SelectCancel.PerformClick();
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
            ComponentResourceManager resources = new ComponentResourceManager(typeof(Form_Index));
            listBox_Index = new ListBox();
            button_SelectIndex = new Button();
            button_SelectCancel = new Button();
            checkBox_Index = new CheckBox();
            SuspendLayout();
            listBox_Index.BackColor = SystemColors.Menu;
            listBox_Index.Dock = DockStyle.Top;
            listBox_Index.FormattingEnabled = true;
            listBox_Index.ItemHeight = 15;
            listBox_Index.Items.AddRange(new object[]
            {
            "穀類",
            "いも及びでん粉類",
            "砂糖及び甘味類",
            "豆類",
            "種実類",
            "野菜類",
            "果実類",
            "きのこ類",
            "藻類",
            "魚介類",
            "肉類",
            "卵類",
            "乳類",
            "油脂類",
            "菓子類",
            "し好飲料類",
            "調味料及び香辛料類",
            "調理済み流通食品類"
            });
            listBox_Index.Location = new Point(0, 0);
            listBox_Index.Margin = new Padding(3, 4, 3, 4);
            listBox_Index.Name = "listBox_Index";
            listBox_Index.Size = new Size(169, 274);
            listBox_Index.TabIndex = 0;
            listBox_Index.DoubleClick += new EventHandler(ListBox_Index_DoubleClick);
            listBox_Index.KeyDown += new KeyEventHandler(ListBox_Index_KeyDown);
            button_SelectIndex.Font = new Font("Yu Gothic UI", 9f, FontStyle.Regular, GraphicsUnit.Point, (byte)128);
            button_SelectIndex.Location = new Point(6, 280);
            button_SelectIndex.Margin = new Padding(3, 4, 3, 4);
            button_SelectIndex.Name = "button_SelectIndex";
            button_SelectIndex.Size = new Size(76, 31);
            button_SelectIndex.TabIndex = 1;
            button_SelectIndex.Text = "選択";
            button_SelectIndex.UseVisualStyleBackColor = true;
            button_SelectIndex.Click += new EventHandler(Button_SelectIndex_Click);
            button_SelectCancel.Font = new Font("Yu Gothic UI", 9f, FontStyle.Regular, GraphicsUnit.Point, (byte)128);
            button_SelectCancel.Location = new Point(88, 280);
            button_SelectCancel.Margin = new Padding(3, 4, 3, 4);
            button_SelectCancel.Name = "button_SelectCancel";
            button_SelectCancel.Size = new Size(76, 32);
            button_SelectCancel.TabIndex = 2;
            button_SelectCancel.Text = "キャンセル";
            button_SelectCancel.UseVisualStyleBackColor = true;
            button_SelectCancel.Click += new EventHandler(Button_SelectCancel_Click);
            checkBox_Index.AutoSize = true;
            checkBox_Index.Checked = true;
            checkBox_Index.CheckState = CheckState.Checked;
            checkBox_Index.Font = new Font("Yu Gothic UI", 9f, FontStyle.Regular, GraphicsUnit.Point, (byte)128);
            checkBox_Index.Location = new Point(56, 315);
            checkBox_Index.Margin = new Padding(3, 4, 3, 4);
            checkBox_Index.Name = "checkBox_Index";
            checkBox_Index.Size = new Size(111, 19);
            checkBox_Index.TabIndex = 3;
            checkBox_Index.Text = "いつも手前に表示";
            checkBox_Index.UseVisualStyleBackColor = true;
            checkBox_Index.CheckedChanged += new EventHandler(CheckBox_Index_CheckedChanged);
            AutoScaleDimensions = new SizeF(7f, 15f);
            AutoScaleMode = AutoScaleMode.Font;
            ClientSize = new Size(169, 335);
            Controls.Add(checkBox_Index);
            Controls.Add(button_SelectCancel);
            Controls.Add(button_SelectIndex);
            Controls.Add(listBox_Index);
            Font = new Font("Yu Gothic UI", 9f, FontStyle.Regular, GraphicsUnit.Point, (byte)128);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            Icon = (Icon)resources.GetObject("$this.Icon");
            Margin = new Padding(3, 4, 3, 4);
            MaximizeBox = false;
            MinimizeBox = false;
            Name = "Form_Index";
            Text = "食品群目次";
            TopMost = true;
            FormClosing += new FormClosingEventHandler(Form_Index_FormClosing);
            Load += new EventHandler(Form_Index_Load);
            ResumeLayout(false);
            PerformLayout();
        }
    }
}
