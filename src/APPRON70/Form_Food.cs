/*
 * Lists the foods of one group and adds the chosen food to the grid on the current tab.
 * Parameters.FoodName holds all foods group after group, and Parameters.GroupNum gives each
 * group's count. Setting Idx therefore lists the slice that starts at the sum of the earlier
 * counts, and a selection is turned back into a global index the same way. The window's position,
 * size and always-on-top state are read from the current user's registry on Load and written back
 * on FormClosing. After saving, the form disposes itself.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace APPRON70
{
    public class Form_Food : Form
    {
        /// <summary>
        /// Group number that chooses the slice shown; it must be set through Idx before the list is
        /// used.
        /// </summary>
        private int idx;
        private IContainer components;
        private ListBox listBox_Food;
        private Button button_FoodSelect;
        private Button button_FoodCancel;
        private CheckBox checkBox_Food;

        public int Idx
        {
            get
            {
                return idx;
            }
            set
            {
                idx = value;
                listBox_Food.Items.Clear();
                // With GroupNum starting 5, 3 and idx 2, start is 8, and the list shows
                // FoodName[8] onward for GroupNum[2] entries.
                int start = 0;
                for (int i = 0; i < idx; i++)
                {
                    start += Parameters.GroupNum[i];
                }
                for (int i = start; i < start + Parameters.GroupNum[idx]; i++)
                {
                    listBox_Food.Items.Add(Parameters.FoodName[i]);
                }
                // The title comes from Parameters.fgroup, so callers set that value before
                // assigning Idx.
                Text = Parameters.fgroup;
            }
        }

        public Form_Food()
        {
            InitializeComponent();
        }

        private void Form_Food_Load(object sender, EventArgs e)
        {
            Microsoft.Win32.RegistryKey registryKey = Microsoft.Win32.Registry.CurrentUser;
            registryKey = registryKey.OpenSubKey("Software\\appron70");
            // The (int) casts rely on the values being stored as integers, which is how
            // FormClosing writes them; the defaults apply when a value is absent.
            Location = new Point((int)registryKey.GetValue("food_x", 600), (int)registryKey.GetValue("food_y", 150));
            Width = (int)registryKey.GetValue("food_w", 200);
            Height = (int)registryKey.GetValue("food_h", 500);
            TopMost = ((int)registryKey.GetValue("food_m", 1) == 1);
            registryKey.Close();
            // Syncs the checkbox with the restored state; its CheckedChanged handler then sets
            // TopMost to the same value.
            checkBox_Food.Checked = TopMost;
        }

        private void Button_FoodSelect_Click(object sender, EventArgs e)
        {
            ListBox_Food_DoubleClick(sender, e);
        }

        private void ListBox_Food_DoubleClick(object sender, EventArgs e)
        {
            Programs programs = new Programs();
            // The food goes into the grid of whichever tab is selected at the time of the click.
            DataGridView dataGridView = (DataGridView)Parameters.tabC.SelectedTab.Controls[0];
            if (listBox_Food.SelectedIndex == -1)
            {
                return;
            }
            int selectedIndex = listBox_Food.SelectedIndex;
            // Turns the list position into the global food index; with GroupNum 5, 3 and idx 2,
            // position 1 becomes 9.
            for (int i = 0; i < idx; i++)
            {
                selectedIndex += Parameters.GroupNum[i];
            }
            // Fetches the food and adds it with the fixed value 100.0, then recomputes the grid's
            // sums and the status, and sets Parameters.edit_flag.
            FoodProperty foodProperty = programs.GetOneFood(selectedIndex);
            programs.SetOneFood(foodProperty, 100.0);
            programs.SumUpdate(dataGridView);
            programs.StatusUpdate();
            Parameters.edit_flag = true;
        }

        private void CheckBox_Food_CheckedChanged(object sender, EventArgs e)
        {
            TopMost = checkBox_Food.Checked;
        }

        private void Button_FoodCancel_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void Form_Food_FormClosing(object sender, FormClosingEventArgs e)
        {
            // The key is opened writable so the settings can be saved.
            Microsoft.Win32.RegistryKey registryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\\appron70", true);
            registryKey.SetValue("food_x", Location.X);
            registryKey.SetValue("food_y", Location.Y);
            registryKey.SetValue("food_w", Width);
            registryKey.SetValue("food_h", Height);
            registryKey.SetValue("food_m", (TopMost ? 1 : 0));
            registryKey.Close();
            // Once disposed, the form reports IsDisposed, so Form_Index creates a fresh instance
            // on the next selection.
            Dispose();
        }

        private void ListBox_Food_KeyDown(object sender, KeyEventArgs e)
        {
            Keys keyCode = e.KeyCode;
            if (keyCode == Keys.Return)
            {
                button_FoodSelect.PerformClick();
                return;
            }
            if (keyCode != Keys.Escape)
            {
                return;
            }
            button_FoodCancel.PerformClick();
        }

        private void Form_Food_SizeChanged(object sender, EventArgs e)
        {
            // These offsets keep the buttons, checkbox and list tied to the bottom edge; a Height
            // of 500 gives 405, 440 and 394, which match the designer layout.
            button_FoodSelect.Top = (button_FoodCancel.Top = Height - 95);
            checkBox_Food.Top = Height - 60;
            listBox_Food.Height = Height - 106;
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
            ComponentResourceManager resources = new ComponentResourceManager(typeof(Form_Food));
            listBox_Food = new ListBox();
            button_FoodSelect = new Button();
            button_FoodCancel = new Button();
            checkBox_Food = new CheckBox();
            SuspendLayout();
            listBox_Food.Dock = DockStyle.Top;
            listBox_Food.FormattingEnabled = true;
            listBox_Food.ItemHeight = 15;
            listBox_Food.Location = new Point(0, 0);
            listBox_Food.Name = "listBox_Food";
            listBox_Food.Size = new Size(184, 394);
            listBox_Food.TabIndex = 0;
            listBox_Food.DoubleClick += new EventHandler(ListBox_Food_DoubleClick);
            listBox_Food.KeyDown += new KeyEventHandler(ListBox_Food_KeyDown);
            button_FoodSelect.Font = new Font("Yu Gothic UI", 9f, FontStyle.Regular, GraphicsUnit.Point, (byte)128);
            button_FoodSelect.Location = new Point(8, 405);
            button_FoodSelect.Margin = new Padding(3, 4, 3, 4);
            button_FoodSelect.Name = "button_FoodSelect";
            button_FoodSelect.Size = new Size(76, 31);
            button_FoodSelect.TabIndex = 1;
            button_FoodSelect.Text = "選択";
            button_FoodSelect.UseVisualStyleBackColor = true;
            button_FoodSelect.Click += new EventHandler(Button_FoodSelect_Click);
            button_FoodCancel.Location = new Point(99, 405);
            button_FoodCancel.Name = "button_FoodCancel";
            button_FoodCancel.Size = new Size(76, 31);
            button_FoodCancel.TabIndex = 2;
            button_FoodCancel.Text = "キャンセル";
            button_FoodCancel.UseVisualStyleBackColor = true;
            button_FoodCancel.Click += new EventHandler(Button_FoodCancel_Click);
            checkBox_Food.AutoSize = true;
            checkBox_Food.Checked = true;
            checkBox_Food.CheckState = CheckState.Checked;
            checkBox_Food.Font = new Font("Yu Gothic UI", 9f, FontStyle.Regular, GraphicsUnit.Point, (byte)128);
            checkBox_Food.Location = new Point(65, 440);
            checkBox_Food.Margin = new Padding(3, 4, 3, 4);
            checkBox_Food.Name = "checkBox_Food";
            checkBox_Food.Size = new Size(111, 19);
            checkBox_Food.TabIndex = 3;
            checkBox_Food.Text = "いつも手前に表示";
            checkBox_Food.UseVisualStyleBackColor = true;
            checkBox_Food.CheckedChanged += new EventHandler(CheckBox_Food_CheckedChanged);
            AutoScaleDimensions = new SizeF(7f, 15f);
            AutoScaleMode = AutoScaleMode.Font;
            ClientSize = new Size(184, 461);
            Controls.Add(checkBox_Food);
            Controls.Add(button_FoodCancel);
            Controls.Add(button_FoodSelect);
            Controls.Add(listBox_Food);
            Font = new Font("Yu Gothic UI", 9f, FontStyle.Regular, GraphicsUnit.Point, (byte)128);
            Icon = (Icon)resources.GetObject("$this.Icon");
            Margin = new Padding(3, 4, 3, 4);
            MaximizeBox = false;
            MaximumSize = new Size(500, 800);
            MinimizeBox = false;
            MinimumSize = new Size(200, 300);
            Name = "Form_Food";
            Text = "食品名一覧";
            TopMost = true;
            FormClosing += new FormClosingEventHandler(Form_Food_FormClosing);
            Load += new EventHandler(Form_Food_Load);
            SizeChanged += new EventHandler(Form_Food_SizeChanged);
            ResumeLayout(false);
            PerformLayout();
        }
    }
}
