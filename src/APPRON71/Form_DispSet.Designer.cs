namespace APPRON71
{
    partial class Form_DispSet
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Form_DispSet));
            this.button_OK_DispSet = new System.Windows.Forms.Button();
            this.button_Cancel_DispSet = new System.Windows.Forms.Button();
            this.checkedListBox_DispSet = new System.Windows.Forms.CheckedListBox();
            this.SuspendLayout();
            // 
            // button_OK_DispSet
            // 
            this.button_OK_DispSet.Location = new System.Drawing.Point(12, 408);
            this.button_OK_DispSet.Name = "button_OK_DispSet";
            this.button_OK_DispSet.Size = new System.Drawing.Size(84, 32);
            this.button_OK_DispSet.TabIndex = 1;
            this.button_OK_DispSet.Text = "OK";
            this.button_OK_DispSet.UseVisualStyleBackColor = true;
            this.button_OK_DispSet.Click += new System.EventHandler(this.Button_OK_DispSet_Click);
            // 
            // button_Cancel_DispSet
            // 
            this.button_Cancel_DispSet.Location = new System.Drawing.Point(111, 408);
            this.button_Cancel_DispSet.Name = "button_Cancel_DispSet";
            this.button_Cancel_DispSet.Size = new System.Drawing.Size(84, 32);
            this.button_Cancel_DispSet.TabIndex = 2;
            this.button_Cancel_DispSet.Text = "キャンセル";
            this.button_Cancel_DispSet.UseVisualStyleBackColor = true;
            this.button_Cancel_DispSet.Click += new System.EventHandler(this.Button_Cancel_DispSet_Click);
            // 
            // checkedListBox_DispSet
            // 
            this.checkedListBox_DispSet.Dock = System.Windows.Forms.DockStyle.Top;
            this.checkedListBox_DispSet.FormattingEnabled = true;
            this.checkedListBox_DispSet.Location = new System.Drawing.Point(0, 0);
            this.checkedListBox_DispSet.Name = "checkedListBox_DispSet";
            this.checkedListBox_DispSet.Size = new System.Drawing.Size(207, 400);
            this.checkedListBox_DispSet.TabIndex = 0;
            this.checkedListBox_DispSet.KeyDown += new System.Windows.Forms.KeyEventHandler(this.CheckedListBox_DispSet_KeyDown);
            // 
            // Form_DispSet
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 15F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(207, 452);
            this.Controls.Add(this.checkedListBox_DispSet);
            this.Controls.Add(this.button_Cancel_DispSet);
            this.Controls.Add(this.button_OK_DispSet);
            this.Font = new System.Drawing.Font("Yu Gothic UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "Form_DispSet";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "表示成分選択";
            this.Load += new System.EventHandler(this.Form_DispSet_Load);
            this.ResumeLayout(false);

        }

        #endregion
        private System.Windows.Forms.Button button_OK_DispSet;
        private System.Windows.Forms.Button button_Cancel_DispSet;
        private System.Windows.Forms.CheckedListBox checkedListBox_DispSet;
    }
}
