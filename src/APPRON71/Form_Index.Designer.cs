namespace APPRON71
{
    partial class Form_Index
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Form_Index));
            this.listBox_Index = new System.Windows.Forms.ListBox();
            this.button_SelectIndex = new System.Windows.Forms.Button();
            this.button_SelectCancel = new System.Windows.Forms.Button();
            this.checkBox_Index = new System.Windows.Forms.CheckBox();
            this.SuspendLayout();
            // 
            // listBox_Index
            // 
            this.listBox_Index.BackColor = System.Drawing.SystemColors.Menu;
            this.listBox_Index.Dock = System.Windows.Forms.DockStyle.Top;
            this.listBox_Index.FormattingEnabled = true;
            this.listBox_Index.Items.AddRange(new object[] {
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
            "調理済み流通食品類"});
            this.listBox_Index.ItemHeight = 15;
            this.listBox_Index.Location = new System.Drawing.Point(0, 0);
            this.listBox_Index.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.listBox_Index.Name = "listBox_Index";
            this.listBox_Index.Size = new System.Drawing.Size(169, 274);
            this.listBox_Index.TabIndex = 0;
            this.listBox_Index.DoubleClick += new System.EventHandler(this.ListBox_Index_DoubleClick);
            this.listBox_Index.KeyDown += new System.Windows.Forms.KeyEventHandler(this.ListBox_Index_KeyDown);
            // 
            // button_SelectIndex
            // 
            this.button_SelectIndex.Font = new System.Drawing.Font("Yu Gothic UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.button_SelectIndex.Location = new System.Drawing.Point(6, 280);
            this.button_SelectIndex.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.button_SelectIndex.Name = "button_SelectIndex";
            this.button_SelectIndex.Size = new System.Drawing.Size(76, 31);
            this.button_SelectIndex.TabIndex = 1;
            this.button_SelectIndex.Text = "選択";
            this.button_SelectIndex.UseVisualStyleBackColor = true;
            this.button_SelectIndex.Click += new System.EventHandler(this.Button_SelectIndex_Click);
            // 
            // button_SelectCancel
            // 
            this.button_SelectCancel.Font = new System.Drawing.Font("Yu Gothic UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.button_SelectCancel.Location = new System.Drawing.Point(88, 280);
            this.button_SelectCancel.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.button_SelectCancel.Name = "button_SelectCancel";
            this.button_SelectCancel.Size = new System.Drawing.Size(76, 32);
            this.button_SelectCancel.TabIndex = 2;
            this.button_SelectCancel.Text = "キャンセル";
            this.button_SelectCancel.UseVisualStyleBackColor = true;
            this.button_SelectCancel.Click += new System.EventHandler(this.Button_SelectCancel_Click);
            // 
            // checkBox_Index
            // 
            this.checkBox_Index.AutoSize = true;
            this.checkBox_Index.Checked = true;
            this.checkBox_Index.CheckState = System.Windows.Forms.CheckState.Checked;
            this.checkBox_Index.Font = new System.Drawing.Font("Yu Gothic UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.checkBox_Index.Location = new System.Drawing.Point(56, 315);
            this.checkBox_Index.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.checkBox_Index.Name = "checkBox_Index";
            this.checkBox_Index.Size = new System.Drawing.Size(111, 19);
            this.checkBox_Index.TabIndex = 3;
            this.checkBox_Index.Text = "いつも手前に表示";
            this.checkBox_Index.UseVisualStyleBackColor = true;
            this.checkBox_Index.CheckedChanged += new System.EventHandler(this.CheckBox_Index_CheckedChanged);
            // 
            // Form_Index
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 15F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(169, 335);
            this.Controls.Add(this.checkBox_Index);
            this.Controls.Add(this.button_SelectCancel);
            this.Controls.Add(this.button_SelectIndex);
            this.Controls.Add(this.listBox_Index);
            this.Font = new System.Drawing.Font("Yu Gothic UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "Form_Index";
            this.Text = "食品群目次";
            this.TopMost = true;
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.Form_Index_FormClosing);
            this.Load += new System.EventHandler(this.Form_Index_Load);
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
        private System.Windows.Forms.ListBox listBox_Index;
        private System.Windows.Forms.Button button_SelectIndex;
        private System.Windows.Forms.Button button_SelectCancel;
        private System.Windows.Forms.CheckBox checkBox_Index;
    }
}
