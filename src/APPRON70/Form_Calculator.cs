/*
 * Runs a calculator over the weight cell of the current row in the grid on the selected tab.
 * Digits build the display text, and an operator stores the display in Old_Val and waits. opcflag
 * tells whether the next digit starts a new number. OK writes the display back through Programs
 * and closes, and an exception anywhere in a key's switch resets the display instead.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace APPRON70
{
    /// <summary>
    /// Calculator for the weight cell of the current row of the selected card. Operators work left
    /// to right; 廃棄量＋/－ add or take off the food's refuse rate (Comp[0], %); OK writes the
    /// result as the row's weight and recomputes the row, the totals and the status bar.
    /// </summary>
    public class Form_Calculator : Form
    {
        /// <summary>
        /// Left operand, taken from the display each time an operator key is pressed; Operate
        /// combines it with the display.
        /// </summary>
        private double Old_Val; //計算結果保存用変数
        /// <summary>
        /// True after a result, the loaded value, C or an operator, so the next digit replaces the
        /// display and a pending operation is not run again.
        /// </summary>
        private bool opcflag; //演算子重複フラグ
        private Label Operatorlbl;
        private Label CalDisplay;

        public Form_Calculator()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Looked up on every use, so it follows whichever tab is selected; the tab's first control
        /// must be a DataGridView.
        /// </summary>
        private DataGridView Grid => (DataGridView)Parameters.tabC.SelectedTab.Controls[0];

        /// <summary>
        /// Shows the cell's weight to one decimal, e.g. 12.34 as 12.3, with opcflag set so the
        /// first digit typed replaces it.
        /// </summary>
        private void Form_Calculator_Load(object sender, EventArgs e)
        {
            //電卓起動時のテキストボックス値
            CalDisplay.Text = double.Parse(Grid.CurrentCell.Value.ToString()).ToString("#########.#");
            Operatorlbl.Text = "";
            Old_Val = 0;
            opcflag = true;
        }

        private void Button_Click(object sender, EventArgs e)
        {
            string key = ((Button)sender).Text;
            // Only the middle dot and the full-width equals are renamed; every other button, OK
            // and 廃棄量＋/－ included, sends its own text.
            SendKeyProc(key == "・" ? "." : key == "＝" ? "=" : key);
        }

        private void Form_Calculator_KeyPress(object sender, KeyPressEventArgs e)
        {
            //Escapeキーでフォームを閉じる
            if (e.KeyChar == (char)Keys.Escape)
            {
                Close();
                return;
            }
            // Keyboard operators become the full-width characters on the buttons.
            int i = "+-*/".IndexOf(e.KeyChar);
            // KeyPreview lets this handler see keys before the focused button; other characters do
            // nothing here.
            if (i >= 0)
                SendKeyProc("＋－×÷".Substring(i, 1));
            else if ("0123456789.Cc=".IndexOf(e.KeyChar) >= 0)
                SendKeyProc(e.KeyChar.ToString());
        }

        private void Operate()
        {
            switch (Operatorlbl.Text)
            {
                case "＋": CalDisplay.Text = (Old_Val + double.Parse(CalDisplay.Text)).ToString(); break;
                case "－": CalDisplay.Text = (Old_Val - double.Parse(CalDisplay.Text)).ToString(); break;
                case "×": CalDisplay.Text = (Old_Val * double.Parse(CalDisplay.Text)).ToString(); break;
                case "÷": CalDisplay.Text = (Old_Val / double.Parse(CalDisplay.Text)).ToString(); break;
            }
        }

        //押されたボタンの値を処理する
        private void SendKeyProc(string skey)
        {
            DataGridView dgrid = Grid;
            try
            {
                switch (skey)
                {
                    case "0": case "1": case "2": case "3": case "4":
                    case "5": case "6": case "7": case "8": case "9": case ".":
                        // After a result or an operator the first digit starts a new number.
                        if (opcflag)
                        {
                            CalDisplay.Text = "";
                            opcflag = false;
                        }
                        CalDisplay.Text += skey;
                        break;
                    case "＋": case "－": case "×": case "÷":
                        // The pending operation runs first, so 2 ＋ 3 × shows 5; a second operator
                        // in a row only replaces the pending one.
                        if (Operatorlbl.Text != "" && !opcflag) Operate();
                        Operatorlbl.Text = skey;
                        Old_Val = double.Parse(CalDisplay.Text);
                        opcflag = true;
                        break;
                    case "C": case "c":
                        CalDisplay.Text = "";
                        Operatorlbl.Text = "";
                        opcflag = true;
                        break;
                    case "=":
                        // An = straight after an operator, as in 5 ＋ =, skips Operate and only
                        // drops the operator, leaving 5.
                        if (!opcflag) Operate();
                        Operatorlbl.Text = "";
                        opcflag = true;
                        break;
                    case "OK":
                        if (!opcflag) Operate();
                        // The weight is kept to one decimal, e.g. 1234.56 becomes 1,234.6.
                        double weight = double.Parse(double.Parse(CalDisplay.Text).ToString("##,##0.0"));
                        Programs programs = new Programs();
                        int row = dgrid.CurrentCell.RowIndex;
                        // The food is looked up by the ID in column 0 of the current row.
                        programs.SetRow(dgrid, row, programs.GetOneFood(programs.IDToNum((string)dgrid[0, row].Value)), weight);
                        programs.SumUpdate(dgrid);
                        programs.StatusUpdate();
                        Parameters.edit_flag = true;
                        Close();
                        break;
                    case "廃棄量＋":
                    case "廃棄量－":
                        Programs p = new Programs();
                        FoodProperty food = p.GetOneFood(p.IDToNum((string)dgrid[0, dgrid.CurrentCell.RowIndex].Value));
                        double value = double.Parse(CalDisplay.Text);
                        // With a refuse rate of 10, 廃棄量＋ turns 90 into 100 and 廃棄量－ 100 into 90.
                        CalDisplay.Text = (skey == "廃棄量＋" ? value / (100 - food.Comp[0]) * 100 : value * ((100 - food.Comp[0]) / 100)).ToString();
                        // With opcflag set, a following = or operator takes this value as a fresh
                        // result instead of running the pending operation on it.
                        opcflag = true;
                        break;
                }
            }
            catch (Exception)
            {
                // A number that does not parse, such as an empty display after C, clears the
                // display and the pending operator.
                CalDisplay.Text = "";
                Operatorlbl.Text = "";
                // The next digit then appends to the emptied display; when the OK steps throw,
                // Close is never reached and the form stays open.
                opcflag = false;
            }
        }

        /// <summary>
        /// All buttons share Button_Click, which reads their Text.
        /// </summary>
        private Button AddButton(string text, Font font, int x, int y, int width, int height, int tabIndex)
        {
            Button button = new Button
            {
                Font = font,
                Location = new Point(x, y),
                Size = new Size(width, height),
                TabIndex = tabIndex,
                Text = text,
                UseVisualStyleBackColor = true
            };
            button.Click += new EventHandler(Button_Click);
            Controls.Add(button);
            return button;
        }

        /// <summary>
        /// Digit buttons go three to a row from the bottom up: i % 3 picks the column and i / 3 the
        /// row, so 7 (i = 6) lands at x 12, y 149 - 72 = 77.
        /// </summary>
        private void InitializeComponent()
        {
            Font digit = new Font("Arial Black", 9.75F, FontStyle.Regular, GraphicsUnit.Point, 0);
            Font op = new Font("Meiryo UI", 9.75F, FontStyle.Bold, GraphicsUnit.Point, 128);
            Font large = new Font("Meiryo UI", 11.25F, FontStyle.Regular, GraphicsUnit.Point, 128);
            Font small = new Font("Meiryo UI", 9F, FontStyle.Regular, GraphicsUnit.Point, 128);
            SuspendLayout();
            AddButton("OK", new Font("Meiryo UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, 128), 120, 150, 30, 65, 0);
            AddButton("0", digit, 12, 185, 66, 30, 1);
            AddButton("・", op, 84, 185, 30, 30, 2);
            string[] digits = { "1", "2", "3", "4", "5", "6", "7", "8", "9" };
            for (int i = 0; i < 9; ++i)
                AddButton(digits[i], digit, 12 + 36 * (i % 3), 149 - 36 * (i / 3), 30, 30, 3 + i);
            AddButton("C", large, 12, 41, 30, 30, 12);
            AddButton("÷", op, 49, 41, 30, 30, 13);
            AddButton("×", op, 85, 41, 30, 30, 14);
            AddButton("－", op, 120, 41, 30, 30, 15);
            AddButton("＋", op, 120, 77, 30, 30, 16);
            AddButton("＝", large, 120, 114, 30, 30, 17);
            AddButton("廃棄量＋", small, 11, 235, 67, 25, 18);
            AddButton("廃棄量－", small, 84, 235, 67, 25, 19);
            Controls.Add(new Label
            {
                AutoSize = true,
                Font = small,
                Location = new Point(17, 220),
                TabIndex = 3,
                Text = "廃棄率による加算と減算"
            });
            Operatorlbl = new Label
            {
                BorderStyle = BorderStyle.Fixed3D,
                Location = new Point(8, 10),
                Size = new Size(20, 21),
                TabIndex = 4,
                TextAlign = ContentAlignment.MiddleCenter
            };
            CalDisplay = new Label
            {
                BorderStyle = BorderStyle.Fixed3D,
                Font = new Font("Arial", 11.25F, FontStyle.Regular, GraphicsUnit.Point, 0),
                Location = new Point(31, 9),
                Size = new Size(120, 24),
                TabIndex = 2,
                TextAlign = ContentAlignment.MiddleRight
            };
            Controls.Add(Operatorlbl);
            Controls.Add(CalDisplay);
            AutoScaleDimensions = new SizeF(6F, 12F);
            AutoScaleMode = AutoScaleMode.Font;
            ClientSize = new Size(162, 267);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            KeyPreview = true;
            MaximizeBox = false;
            MinimizeBox = false;
            Name = "Form_Calculator";
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent;
            Text = "電卓";
            KeyPress += new KeyPressEventHandler(Form_Calculator_KeyPress);
            Load += new EventHandler(Form_Calculator_Load);
            ResumeLayout(false);
            PerformLayout();
        }
    }
}
