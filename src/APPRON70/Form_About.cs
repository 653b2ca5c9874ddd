/*
 * Builds every control in code at fixed pixel positions with font-based scaling, and shows a fixed
 * dialog centred on screen, without a control box or taskbar entry.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace APPRON70
{
    /// <summary>
    /// About box: the title, version and copyright, laid out like Ver.6.0's splash screen, with its
    /// OK button as the only way to close.
    /// </summary>
    public class Form_About : Form
    {
        public Form_About()
        {
            InitializeComponent();
        }

        private void Button_OK_About_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void InitializeComponent()
        {
            Button button_OK_About = new Button
            {
                Font = new Font("Meiryo UI", 9F),
                Location = new Point(306, 25),
                Size = new Size(75, 27),
                TabIndex = 7,
                Text = "OK",
                UseVisualStyleBackColor = true
            };
            button_OK_About.FlatAppearance.BorderSize = 2;
            button_OK_About.Click += new EventHandler(Button_OK_About_Click);
            SuspendLayout();
            Controls.Add(button_OK_About);
            Controls.Add(new Label
            {
                Anchor = AnchorStyles.None,
                AutoSize = true,
                BackColor = Color.Transparent,
                Font = new Font("Microsoft Sans Serif", 11.25F, FontStyle.Bold, GraphicsUnit.Point, 0),
                Location = new Point(71, 133),
                Size = new Size(103, 18),
                TabIndex = 6,
                Text = "for Windows"
            });
            Controls.Add(new Label
            {
                Anchor = AnchorStyles.None,
                BackColor = Color.Transparent,
                Font = new Font("Microsoft Sans Serif", 9F, FontStyle.Regular, GraphicsUnit.Point, 0),
                Location = new Point(100, 198),
                Size = new Size(294, 54),
                TabIndex = 5,
                Text = "Copyright 2016 Contoso Bureau and\r\nContoso Research Laboratory of\r\nFabrikam Studies, All right reserved"
            });
            Controls.Add(new Label
            {
                Anchor = AnchorStyles.None,
                BackColor = Color.Transparent,
                Font = new Font("Microsoft Sans Serif", 9F, FontStyle.Regular, GraphicsUnit.Point, 0),
                Location = new Point(71, 161),
                Size = new Size(74, 20),
                TabIndex = 4,
                Text = "Version 7.0"
            });
            Controls.Add(new Label
            {
                Anchor = AnchorStyles.None,
                BackColor = Color.Transparent,
                Font = new Font("Arial Black", 20.25F, FontStyle.Regular, GraphicsUnit.Point, 0),
                Location = new Point(12, 98),
                Size = new Size(172, 35),
                TabIndex = 3,
                Text = "APPRON",
                TextAlign = ContentAlignment.MiddleLeft
            });
            AutoScaleDimensions = new SizeF(6F, 12F);
            AutoScaleMode = AutoScaleMode.Font;
            ClientSize = new Size(406, 261);
            ControlBox = false;
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = false;
            MinimizeBox = false;
            Name = "Form_About";
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterScreen;
            ResumeLayout(false);
            PerformLayout();
        }
    }
}
