/*
 * Renames the selected tab of Parameters.tabC by dialog. On load the tab's text fills the text box
 * and name, and OK copies the box into name only when it is not empty. Enter and Escape in the
 * text box press OK and Cancel, and both buttons just close the form. The caller reads name after
 * the form closes, because this code never changes the tab itself.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace APPRON70
{
    /// <summary>
    /// Asks for a new menu name; name holds the result for the caller.
    /// </summary>
    public class Form_Rename : Form
    {
        public string name;

        private IContainer components;
        private Label label1;
        private Button button_OK_Rename;
        private Button button_Cancel_Rename;
        private TextBox textBox_Rename;

        private void Form_Rename_Load(object sender, EventArgs e)
        {
            textBox_Rename.Text = Parameters.tabC.SelectedTab.Text;
            // Selecting all the old text lets the first keystroke replace it.
            textBox_Rename.SelectAll();
            // name starts as the current tab text, so Cancel or an empty entry leaves the old
            // name.
            name = textBox_Rename.Text;
        }

        private void Button_OK_Rename_Click(object sender, EventArgs e)
        {
            // An empty box keeps the previous name instead of clearing it.
            if (textBox_Rename.Text != "") name = textBox_Rename.Text;
            // Close, not Dispose: under Mono a modal dialog that disposes itself leaves its owner disabled.
            this.Close();
        }

        private void Button_Cancel_Rename_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        public Form_Rename()
        {
            InitializeComponent();
        }

        private void TextBox_Rename_KeyDown(object sender, KeyEventArgs e)
        {
            switch (e.KeyCode)
            {
            case Keys.Enter:
                // Enter and Escape route through the buttons so keyboard and mouse share one path.
                button_OK_Rename.PerformClick();
                break;
            case Keys.Escape:
                button_Cancel_Rename.PerformClick();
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

        /// <summary>
        /// Builds the controls and wires the Load, Click and KeyDown handlers. It also sets up a
        /// fixed dialog, centered on its parent, with no minimize or maximize box.
        /// </summary>
        private void InitializeComponent()
        {
            ComponentResourceManager resources = new ComponentResourceManager(typeof(Form_Rename));
            label1 = new Label();
            button_OK_Rename = new Button();
            button_Cancel_Rename = new Button();
            textBox_Rename = new TextBox();
            SuspendLayout();
            label1.AutoSize = true;
            label1.Location = new Point(18, 13);
            label1.Name = "label1";
            label1.Size = new Size(165, 15);
            label1.TabIndex = 0;
            label1.Text = "新しい献立名を入力してください。";
            button_OK_Rename.Location = new Point(186, 73);
            button_OK_Rename.Name = "button_OK_Rename";
            button_OK_Rename.Size = new Size(87, 28);
            button_OK_Rename.TabIndex = 1;
            button_OK_Rename.Text = "OK";
            button_OK_Rename.UseVisualStyleBackColor = true;
            button_OK_Rename.Click += new EventHandler(Button_OK_Rename_Click);
            button_Cancel_Rename.Location = new Point(284, 73);
            button_Cancel_Rename.Name = "button_Cancel_Rename";
            button_Cancel_Rename.Size = new Size(87, 28);
            button_Cancel_Rename.TabIndex = 2;
            button_Cancel_Rename.Text = "キャンセル";
            button_Cancel_Rename.UseVisualStyleBackColor = true;
            button_Cancel_Rename.Click += new EventHandler(Button_Cancel_Rename_Click);
            textBox_Rename.Location = new Point(21, 36);
            textBox_Rename.Name = "textBox_Rename";
            textBox_Rename.Size = new Size(350, 23);
            textBox_Rename.TabIndex = 0;
            textBox_Rename.KeyDown += new KeyEventHandler(TextBox_Rename_KeyDown);
            AutoScaleDimensions = new SizeF(7F, 15F);
            AutoScaleMode = AutoScaleMode.Font;
            ClientSize = new Size(394, 116);
            Controls.Add(textBox_Rename);
            Controls.Add(button_Cancel_Rename);
            Controls.Add(button_OK_Rename);
            Controls.Add(label1);
            Font = new Font("Yu Gothic UI", 9F, FontStyle.Regular, GraphicsUnit.Point, 128);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            Icon = (Icon)resources.GetObject("$this.Icon");
            Margin = new Padding(3, 4, 3, 4);
            MaximizeBox = false;
            MinimizeBox = false;
            Name = "Form_Rename";
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent;
            Text = "献立名の変更";
            Load += new EventHandler(Form_Rename_Load);
            ResumeLayout(false);
            PerformLayout();
        }
    }
}
