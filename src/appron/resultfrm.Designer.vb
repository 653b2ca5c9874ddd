Namespace appron
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class resultfrm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(resultfrm))
        Me.TotaldGrid = New System.Windows.Forms.DataGridView()
        Me.SaveCSVFile = New System.Windows.Forms.SaveFileDialog()
        Me.PrintPreviewDlg = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintDlg = New System.Windows.Forms.PrintDialog()
        Me.PrintDocs = New System.Drawing.Printing.PrintDocument()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.PrintMenu = New System.Windows.Forms.MenuStrip()
        Me.PrintMenuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintMenuFileExcel = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintMenuFileCSV = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintMenuFileQR = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintMenuFileCancel = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintMenuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintMenuPrintPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintMenuPrintPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintMenuCalc = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintMenuCalcNormal = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintMenuCalcGroup = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.TotaldGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PrintMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'TotaldGrid
        '
        Me.TotaldGrid.AllowUserToAddRows = False
        Me.TotaldGrid.AllowUserToDeleteRows = False
        Me.TotaldGrid.AllowUserToResizeColumns = False
        Me.TotaldGrid.AllowUserToResizeRows = False
        Me.TotaldGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.TotaldGrid.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.TotaldGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Meiryo UI", 9.0!)
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TotaldGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.TotaldGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Meiryo UI", 9.0!)
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TotaldGrid.DefaultCellStyle = DataGridViewCellStyle11
        Me.TotaldGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TotaldGrid.GridColor = System.Drawing.Color.Silver
        Me.TotaldGrid.Location = New System.Drawing.Point(0, 24)
        Me.TotaldGrid.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TotaldGrid.Name = "TotaldGrid"
        Me.TotaldGrid.ReadOnly = True
        Me.TotaldGrid.RowHeadersVisible = False
        Me.TotaldGrid.RowTemplate.Height = 24
        Me.TotaldGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.TotaldGrid.Size = New System.Drawing.Size(640, 301)
        Me.TotaldGrid.TabIndex = 5
        Me.TotaldGrid.TabStop = False
        '
        'SaveCSVFile
        '
        '
        'PrintPreviewDlg
        '
        Me.PrintPreviewDlg.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDlg.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDlg.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDlg.Enabled = True
        Me.PrintPreviewDlg.Icon = CType(resources.GetObject("PrintPreviewDlg.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDlg.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDlg.Visible = False
        '
        'PrintDlg
        '
        Me.PrintDlg.UseEXDialog = True
        '
        'PrintDocs
        '
        '
        'SaveFileDialog1
        '
        '
        'PrintMenu
        '
        Me.PrintMenu.Font = New System.Drawing.Font("Meiryo UI", 9.0!)
        Me.PrintMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrintMenuFile, Me.PrintMenuPrint, Me.PrintMenuCalc})
        Me.PrintMenu.Location = New System.Drawing.Point(0, 0)
        Me.PrintMenu.Name = "PrintMenu"
        Me.PrintMenu.Padding = New System.Windows.Forms.Padding(7, 2, 0, 2)
        Me.PrintMenu.Size = New System.Drawing.Size(640, 24)
        Me.PrintMenu.TabIndex = 6
        Me.PrintMenu.Text = "MenuStrip1"
        '
        'PrintMenuFile
        '
        Me.PrintMenuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrintMenuFileExcel, Me.PrintMenuFileCSV, Me.PrintMenuFileQR, Me.PrintMenuFileCancel})
        Me.PrintMenuFile.Name = "PrintMenuFile"
        Me.PrintMenuFile.Size = New System.Drawing.Size(70, 20)
        Me.PrintMenuFile.Text = "ファイル(&F)"
        '
        'PrintMenuFileExcel
        '
        Me.PrintMenuFileExcel.Name = "PrintMenuFileExcel"
        Me.PrintMenuFileExcel.Size = New System.Drawing.Size(179, 22)
        Me.PrintMenuFileExcel.Text = "Excelファイル作成(&E)"
        '
        'PrintMenuFileCSV
        '
        Me.PrintMenuFileCSV.Name = "PrintMenuFileCSV"
        Me.PrintMenuFileCSV.Size = New System.Drawing.Size(179, 22)
        Me.PrintMenuFileCSV.Text = "CSVファイル作成(&C)"
        '
        'PrintMenuFileQR
        '
        Me.PrintMenuFileQR.Name = "PrintMenuFileQR"
        Me.PrintMenuFileQR.Size = New System.Drawing.Size(179, 22)
        Me.PrintMenuFileQR.Text = "QRコード作成(&R)"
        '
        'PrintMenuFileCancel
        '
        Me.PrintMenuFileCancel.Name = "PrintMenuFileCancel"
        Me.PrintMenuFileCancel.Size = New System.Drawing.Size(179, 22)
        Me.PrintMenuFileCancel.Text = "計算終了(&Q)"
        '
        'PrintMenuPrint
        '
        Me.PrintMenuPrint.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrintMenuPrintPrint, Me.PrintMenuPrintPreview})
        Me.PrintMenuPrint.Name = "PrintMenuPrint"
        Me.PrintMenuPrint.Size = New System.Drawing.Size(60, 20)
        Me.PrintMenuPrint.Text = "印刷(&P)"
        '
        'PrintMenuPrintPrint
        '
        Me.PrintMenuPrintPrint.Name = "PrintMenuPrintPrint"
        Me.PrintMenuPrintPrint.Size = New System.Drawing.Size(136, 22)
        Me.PrintMenuPrintPrint.Text = "印刷(&P)"
        '
        'PrintMenuPrintPreview
        '
        Me.PrintMenuPrintPreview.Name = "PrintMenuPrintPreview"
        Me.PrintMenuPrintPreview.Size = New System.Drawing.Size(136, 22)
        Me.PrintMenuPrintPreview.Text = "プレビュー(&V)"
        '
        'PrintMenuCalc
        '
        Me.PrintMenuCalc.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrintMenuCalcNormal, Me.PrintMenuCalcGroup})
        Me.PrintMenuCalc.Name = "PrintMenuCalc"
        Me.PrintMenuCalc.Size = New System.Drawing.Size(61, 20)
        Me.PrintMenuCalc.Text = "集計(&C)"
        '
        'PrintMenuCalcNormal
        '
        Me.PrintMenuCalcNormal.Checked = True
        Me.PrintMenuCalcNormal.CheckState = System.Windows.Forms.CheckState.Checked
        Me.PrintMenuCalcNormal.Name = "PrintMenuCalcNormal"
        Me.PrintMenuCalcNormal.Size = New System.Drawing.Size(141, 22)
        Me.PrintMenuCalcNormal.Text = "一般集計(&N)"
        '
        'PrintMenuCalcGroup
        '
        Me.PrintMenuCalcGroup.Name = "PrintMenuCalcGroup"
        Me.PrintMenuCalcGroup.Size = New System.Drawing.Size(141, 22)
        Me.PrintMenuCalcGroup.Text = "群別集計(&G)"
        '
        'resultfrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 325)
        Me.Controls.Add(Me.TotaldGrid)
        Me.Controls.Add(Me.PrintMenu)
        Me.Font = New System.Drawing.Font("Meiryo UI", 9.0!)
        Me.MainMenuStrip = Me.PrintMenu
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "resultfrm"
        Me.Text = "計算と印刷"
        CType(Me.TotaldGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PrintMenu.ResumeLayout(False)
        Me.PrintMenu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TotaldGrid As DataGridView
    Friend WithEvents SaveCSVFile As SaveFileDialog
    Friend WithEvents PrintPreviewDlg As PrintPreviewDialog
    Friend WithEvents PrintDlg As PrintDialog
    Friend WithEvents PrintDocs As Printing.PrintDocument
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents PrintMenu As MenuStrip
    Friend WithEvents PrintMenuFile As ToolStripMenuItem
    Friend WithEvents PrintMenuFileCSV As ToolStripMenuItem
    Friend WithEvents PrintMenuFileExcel As ToolStripMenuItem
    Friend WithEvents PrintMenuPrint As ToolStripMenuItem
    Friend WithEvents PrintMenuCalc As ToolStripMenuItem
    Friend WithEvents PrintMenuFileQR As ToolStripMenuItem
    Friend WithEvents PrintMenuFileCancel As ToolStripMenuItem
    Friend WithEvents PrintMenuPrintPrint As ToolStripMenuItem
    Friend WithEvents PrintMenuPrintPreview As ToolStripMenuItem
    Friend WithEvents PrintMenuCalcGroup As ToolStripMenuItem
    Friend WithEvents PrintMenuCalcNormal As ToolStripMenuItem
End Class
End Namespace
