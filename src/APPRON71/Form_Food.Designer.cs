namespace APPRON71
{
    partial class Form_Food
    {
        /// <summary>
        /// 必要なデザイナー変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージド リソースを破棄する場合は true を指定し、その他の場合は false を指定します。</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows フォーム デザイナーで生成されたコード

        /// <summary>
        /// デザイナー サポートに必要なメソッドです。このメソッドの内容を
        /// コード エディターで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Form_Food));
            this.listBox_Food = new System.Windows.Forms.ListBox();
            this.button_FoodSelect = new System.Windows.Forms.Button();
            this.button_FoodCancel = new System.Windows.Forms.Button();
            this.checkBox_Food = new System.Windows.Forms.CheckBox();
            this.SuspendLayout();
            // 
            // listBox_Food
            // 
            this.listBox_Food.Dock = System.Windows.Forms.DockStyle.Top;
            this.listBox_Food.FormattingEnabled = true;
            this.listBox_Food.ItemHeight = 15;
            this.listBox_Food.Location = new System.Drawing.Point(0, 0);
            this.listBox_Food.Name = "listBox_Food";
            this.listBox_Food.Size = new System.Drawing.Size(234, 394);
            this.listBox_Food.TabIndex = 0;
            this.listBox_Food.DoubleClick += new System.EventHandler(this.ListBox_Food_DoubleClick);
            this.listBox_Food.KeyDown += new System.Windows.Forms.KeyEventHandler(this.ListBox_Food_KeyDown);
            // 
            // button_FoodSelect
            // 
            this.button_FoodSelect.Font = new System.Drawing.Font("Yu Gothic UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point);
            this.button_FoodSelect.Location = new System.Drawing.Point(56, 404);
            this.button_FoodSelect.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.button_FoodSelect.Name = "button_FoodSelect";
            this.button_FoodSelect.Size = new System.Drawing.Size(76, 31);
            this.button_FoodSelect.TabIndex = 1;
            this.button_FoodSelect.Text = "選択";
            this.button_FoodSelect.UseVisualStyleBackColor = true;
            this.button_FoodSelect.Click += new System.EventHandler(this.Button_FoodSelect_Click);
            // 
            // button_FoodCancel
            // 
            this.button_FoodCancel.Location = new System.Drawing.Point(147, 404);
            this.button_FoodCancel.Name = "button_FoodCancel";
            this.button_FoodCancel.Size = new System.Drawing.Size(76, 31);
            this.button_FoodCancel.TabIndex = 2;
            this.button_FoodCancel.Text = "キャンセル";
            this.button_FoodCancel.UseVisualStyleBackColor = true;
            this.button_FoodCancel.Click += new System.EventHandler(this.Button_FoodCancel_Click);
            // 
            // checkBox_Food
            // 
            this.checkBox_Food.AutoSize = true;
            this.checkBox_Food.Checked = true;
            this.checkBox_Food.CheckState = System.Windows.Forms.CheckState.Checked;
            this.checkBox_Food.Font = new System.Drawing.Font("Yu Gothic UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point);
            this.checkBox_Food.Location = new System.Drawing.Point(113, 439);
            this.checkBox_Food.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.checkBox_Food.Name = "checkBox_Food";
            this.checkBox_Food.Size = new System.Drawing.Size(111, 19);
            this.checkBox_Food.TabIndex = 3;
            this.checkBox_Food.Text = "いつも手前に表示";
            this.checkBox_Food.UseVisualStyleBackColor = true;
            this.checkBox_Food.CheckedChanged += new System.EventHandler(this.CheckBox_Food_CheckedChanged);
            // 
            // Form_Food
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 15F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(234, 461);
            this.Controls.Add(this.checkBox_Food);
            this.Controls.Add(this.button_FoodCancel);
            this.Controls.Add(this.button_FoodSelect);
            this.Controls.Add(this.listBox_Food);
            this.Font = new System.Drawing.Font("Yu Gothic UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.MaximizeBox = false;
            this.MaximumSize = new System.Drawing.Size(500, 800);
            this.MinimizeBox = false;
            this.MinimumSize = new System.Drawing.Size(200, 300);
            this.Name = "Form_Food";
            this.Text = "食品名一覧";
            this.TopMost = true;
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.Form_Food_FormClosing);
            this.Load += new System.EventHandler(this.Form_Food_Load);
            this.SizeChanged += new System.EventHandler(this.Form_Food_SizeChanged);
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
        private System.Windows.Forms.ListBox listBox_Food;
        private System.Windows.Forms.Button button_FoodSelect;
        private System.Windows.Forms.Button button_FoodCancel;
        private System.Windows.Forms.CheckBox checkBox_Food;
    }
}
