namespace APPRON70
{
    partial class Form_Result
    {
        /// <summary>
        /// 必要なデザイナー変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        private System.Windows.Forms.MenuStrip menuStrip_Result;
        private System.Windows.Forms.ToolStripMenuItem MenuItem_Result_File;
        private System.Windows.Forms.ToolStripMenuItem MenuItem_Result_Print;
        private System.Windows.Forms.ToolStripMenuItem MenuItem_Result_File_Excel;
        private System.Windows.Forms.ToolStripMenuItem MenuItem_Result_File_CSV;
        private System.Windows.Forms.ToolStripMenuItem MenuItem_Result_File_QR;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
        private System.Windows.Forms.ToolStripMenuItem MenuItem_Result_File_Quit;
        private System.Windows.Forms.ToolStripMenuItem MenuItem_Result_Print_Print;
        private System.Windows.Forms.ToolStripMenuItem MenuItem_Result_Print_Preview;
        private System.Windows.Forms.SaveFileDialog saveFileDialog_Result;
        private System.Windows.Forms.TabControl tabControl_Result;
        private System.Windows.Forms.TabPage tabPage_Common;
        private System.Windows.Forms.TabPage tabPage_Group;
        private System.Windows.Forms.PrintPreviewDialog printPreviewDialog_Result;
        private System.Windows.Forms.PrintDialog printDialog_Result;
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Form_Result));
            this.menuStrip_Result = new System.Windows.Forms.MenuStrip();
            this.MenuItem_Result_File = new System.Windows.Forms.ToolStripMenuItem();
            this.MenuItem_Result_File_Excel = new System.Windows.Forms.ToolStripMenuItem();
            this.MenuItem_Result_File_CSV = new System.Windows.Forms.ToolStripMenuItem();
            this.MenuItem_Result_File_QR = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.MenuItem_Result_File_Quit = new System.Windows.Forms.ToolStripMenuItem();
            this.MenuItem_Result_Print = new System.Windows.Forms.ToolStripMenuItem();
            this.MenuItem_Result_Print_Print = new System.Windows.Forms.ToolStripMenuItem();
            this.MenuItem_Result_Print_Preview = new System.Windows.Forms.ToolStripMenuItem();
            this.saveFileDialog_Result = new System.Windows.Forms.SaveFileDialog();
            this.tabControl_Result = new System.Windows.Forms.TabControl();
            this.tabPage_Common = new System.Windows.Forms.TabPage();
            this.tabPage_Group = new System.Windows.Forms.TabPage();
            this.printPreviewDialog_Result = new System.Windows.Forms.PrintPreviewDialog();
            this.printDialog_Result = new System.Windows.Forms.PrintDialog();
            this.menuStrip_Result.SuspendLayout();
            this.tabControl_Result.SuspendLayout();
            this.SuspendLayout();
            // 
            // menuStrip_Result
            // 
            this.menuStrip_Result.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.MenuItem_Result_File,
            this.MenuItem_Result_Print});
            this.menuStrip_Result.Location = new System.Drawing.Point(0, 0);
            this.menuStrip_Result.Name = "menuStrip_Result";
            this.menuStrip_Result.Padding = new System.Windows.Forms.Padding(7, 2, 0, 2);
            this.menuStrip_Result.Size = new System.Drawing.Size(684, 24);
            this.menuStrip_Result.TabIndex = 0;
            this.menuStrip_Result.Text = "menuStrip1";
            // 
            // MenuItem_Result_File
            // 
            this.MenuItem_Result_File.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.MenuItem_Result_File_Excel,
            this.MenuItem_Result_File_CSV,
            this.MenuItem_Result_File_QR,
            this.toolStripSeparator1,
            this.MenuItem_Result_File_Quit});
            this.MenuItem_Result_File.Name = "MenuItem_Result_File";
            this.MenuItem_Result_File.Size = new System.Drawing.Size(67, 20);
            this.MenuItem_Result_File.Text = "ファイル(&F)";
            // 
            // MenuItem_Result_File_Excel
            // 
            this.MenuItem_Result_File_Excel.Name = "MenuItem_Result_File_Excel";
            this.MenuItem_Result_File_Excel.Size = new System.Drawing.Size(173, 22);
            this.MenuItem_Result_File_Excel.Text = "Excelファイル作成(&E)";
            this.MenuItem_Result_File_Excel.Click += new System.EventHandler(this.MenuItem_Result_File_Excel_Click);
            // 
            // MenuItem_Result_File_CSV
            // 
            this.MenuItem_Result_File_CSV.Name = "MenuItem_Result_File_CSV";
            this.MenuItem_Result_File_CSV.Size = new System.Drawing.Size(173, 22);
            this.MenuItem_Result_File_CSV.Text = "CSVファイル作成(&C)";
            this.MenuItem_Result_File_CSV.Click += new System.EventHandler(this.MenuItem_Result_File_CSV_Click);
            // 
            // MenuItem_Result_File_QR
            // 
            this.MenuItem_Result_File_QR.Name = "MenuItem_Result_File_QR";
            this.MenuItem_Result_File_QR.Size = new System.Drawing.Size(173, 22);
            this.MenuItem_Result_File_QR.Text = "QRコード作成(&R)";
            this.MenuItem_Result_File_QR.Click += new System.EventHandler(this.MenuItem_Result_File_QR_Click);
            // 
            // toolStripSeparator1
            // 
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            this.toolStripSeparator1.Size = new System.Drawing.Size(170, 6);
            // 
            // MenuItem_Result_File_Quit
            // 
            this.MenuItem_Result_File_Quit.Name = "MenuItem_Result_File_Quit";
            this.MenuItem_Result_File_Quit.Size = new System.Drawing.Size(173, 22);
            this.MenuItem_Result_File_Quit.Text = "計算終了(&Q)";
            this.MenuItem_Result_File_Quit.Click += new System.EventHandler(this.MenuItem_Result_File_Quit_Click);
            // 
            // MenuItem_Result_Print
            // 
            this.MenuItem_Result_Print.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.MenuItem_Result_Print_Print,
            this.MenuItem_Result_Print_Preview});
            this.MenuItem_Result_Print.Name = "MenuItem_Result_Print";
            this.MenuItem_Result_Print.Size = new System.Drawing.Size(58, 20);
            this.MenuItem_Result_Print.Text = "印刷(&P)";
            // 
            // MenuItem_Result_Print_Print
            // 
            this.MenuItem_Result_Print_Print.Name = "MenuItem_Result_Print_Print";
            this.MenuItem_Result_Print_Print.Size = new System.Drawing.Size(131, 22);
            this.MenuItem_Result_Print_Print.Text = "印刷(&P)";
            this.MenuItem_Result_Print_Print.Click += new System.EventHandler(this.MenuItem_Result_Print_Print_Click);
            // 
            // MenuItem_Result_Print_Preview
            // 
            this.MenuItem_Result_Print_Preview.Name = "MenuItem_Result_Print_Preview";
            this.MenuItem_Result_Print_Preview.Size = new System.Drawing.Size(131, 22);
            this.MenuItem_Result_Print_Preview.Text = "プレビュー(&V)";
            this.MenuItem_Result_Print_Preview.Click += new System.EventHandler(this.MenuItem_Result_Print_Preview_Click);
            // 
            // saveFileDialog_Result
            // 
            this.saveFileDialog_Result.Title = "保存先のファイルを指定してください。";
            // 
            // tabControl_Result
            // 
            this.tabControl_Result.Alignment = System.Windows.Forms.TabAlignment.Bottom;
            this.tabControl_Result.Controls.Add(this.tabPage_Common);
            this.tabControl_Result.Controls.Add(this.tabPage_Group);
            this.tabControl_Result.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tabControl_Result.Font = new System.Drawing.Font("Yu Gothic UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.tabControl_Result.Location = new System.Drawing.Point(0, 24);
            this.tabControl_Result.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.tabControl_Result.Name = "tabControl_Result";
            this.tabControl_Result.SelectedIndex = 0;
            this.tabControl_Result.Size = new System.Drawing.Size(684, 387);
            this.tabControl_Result.TabIndex = 1;
            this.tabControl_Result.SelectedIndexChanged += new System.EventHandler(this.TabControl_Result_SelectedIndexChanged);
            // 
            // tabPage_Common
            // 
            this.tabPage_Common.Location = new System.Drawing.Point(4, 4);
            this.tabPage_Common.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.tabPage_Common.Name = "tabPage_Common";
            this.tabPage_Common.Padding = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.tabPage_Common.Size = new System.Drawing.Size(676, 359);
            this.tabPage_Common.TabIndex = 0;
            this.tabPage_Common.Text = "一般集計";
            this.tabPage_Common.UseVisualStyleBackColor = true;
            // 
            // tabPage_Group
            // 
            this.tabPage_Group.Location = new System.Drawing.Point(4, 4);
            this.tabPage_Group.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.tabPage_Group.Name = "tabPage_Group";
            this.tabPage_Group.Padding = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.tabPage_Group.Size = new System.Drawing.Size(676, 359);
            this.tabPage_Group.TabIndex = 1;
            this.tabPage_Group.Text = "群別集計";
            this.tabPage_Group.UseVisualStyleBackColor = true;
            // 
            // printPreviewDialog_Result
            // 
            this.printPreviewDialog_Result.AutoScrollMargin = new System.Drawing.Size(0, 0);
            this.printPreviewDialog_Result.AutoScrollMinSize = new System.Drawing.Size(0, 0);
            this.printPreviewDialog_Result.ClientSize = new System.Drawing.Size(400, 300);
            this.printPreviewDialog_Result.Enabled = true;
            this.printPreviewDialog_Result.Icon = ((System.Drawing.Icon)(resources.GetObject("printPreviewDialog_Result.Icon")));
            this.printPreviewDialog_Result.Name = "printPreviewDialog_Result";
            this.printPreviewDialog_Result.Visible = false;
            // 
            // printDialog_Result
            // 
            this.printDialog_Result.UseEXDialog = true;
            // 
            // Form_Result
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 15F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(684, 411);
            this.Controls.Add(this.tabControl_Result);
            this.Controls.Add(this.menuStrip_Result);
            this.Font = new System.Drawing.Font("Yu Gothic UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MainMenuStrip = this.menuStrip_Result;
            this.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "Form_Result";
            this.Text = "APPRON Ver.7.0: 【計算と印刷】";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.Form_Result_FormClosing);
            this.Load += new System.EventHandler(this.Form_Result_Load);
            this.menuStrip_Result.ResumeLayout(false);
            this.menuStrip_Result.PerformLayout();
            this.tabControl_Result.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
    }
}
