using System;
using System.Drawing;
using System.Windows.Forms;

namespace APPRON70
{
    /// <summary>
    /// "Please wait" box. Its caller runs it on a thread of its own while the caller's
    /// thread loads or exports, so it centres itself on Parameters.p_frm without owning it, and
    /// closes itself once the caller clears Parameters.running.
    /// </summary>
    public class Form_Wait : Form
    {
        private Label label1;
        private Timer timer1;

        public Form_Wait()
        {
            InitializeComponent();
        }

        private void Form_Wait_Load(object sender, EventArgs e)
        {
            label1.Text = "しばらくお待ちください ・・・";
            Rectangle r = Parameters.p_frm.Bounds;
            Location = new Point(r.Left + (r.Width - Width) / 2, r.Top + (r.Height - Height) / 2);
            timer1.Start();
        }

        private void Timer1_Tick(object sender, EventArgs e)
        {
            if (!Parameters.running)
            {
                timer1.Stop();
                Close();
            }
        }

        private void InitializeComponent()
        {
            label1 = new Label();
            timer1 = new Timer();
            SuspendLayout();
            label1.AutoSize = true;
            label1.Font = new Font("Meiryo UI", 9F);
            label1.Location = new Point(34, 13);
            label1.Name = "label1";
            label1.Size = new Size(0, 15);
            label1.TabIndex = 0;
            timer1.Interval = 100;
            timer1.Tick += new EventHandler(Timer1_Tick);
            AutoScaleDimensions = new SizeF(6F, 12F);
            AutoScaleMode = AutoScaleMode.Font;
            ClientSize = new Size(194, 44);
            ControlBox = false;
            Controls.Add(label1);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            Name = "Form_Wait";
            StartPosition = FormStartPosition.Manual;
            Load += new EventHandler(Form_Wait_Load);
            ResumeLayout(false);
            PerformLayout();
        }
    }
}
