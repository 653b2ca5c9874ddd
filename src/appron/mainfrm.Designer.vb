Namespace appron
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mainfrm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mainfrm))
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileCloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1_1_1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1_1_2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.FoodSelectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FoodDeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FoodInsertToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1_2_2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteSomeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1_2_3 = New System.Windows.Forms.ToolStripSeparator()
        Me.FoodNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1_2_4 = New System.Windows.Forms.ToolStripSeparator()
        Me.SheetAddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SheetDeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionDisplayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionPrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolBarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WindowsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CascadeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TileVerticalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TileHorizontalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ArrangeIconsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IndexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.NewToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.OpenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2_1 = New System.Windows.Forms.ToolStripSeparator()
        Me.FoodSelectToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.FoodDeleteToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.FoodInsertToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2_4 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.PasteToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2_6 = New System.Windows.Forms.ToolStripSeparator()
        Me.NameToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2_2 = New System.Windows.Forms.ToolStripSeparator()
        Me.SheetInsertToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.SheetDeleteToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2_5 = New System.Windows.Forms.ToolStripSeparator()
        Me.CalAllToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2_3 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.MainContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.FoodSelectPopMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FoodDeletePopMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FoodInsertPopMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyPopMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PastePopMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.FoodNamePopMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.SheetAddPopMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SheetDeletePopMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PageSetupDlg = New System.Windows.Forms.PageSetupDialog()
        Me.HelpPro = New System.Windows.Forms.HelpProvider()
        Me.MenuStrip.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        Me.MainContextMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.Font = New System.Drawing.Font("Meiryo UI", 9.0!)
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.EditMenu, Me.CalPrint, Me.ToolsMenu, Me.WindowsMenu, Me.HelpMenu})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.MdiWindowListItem = Me.WindowsMenu
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Padding = New System.Windows.Forms.Padding(7, 2, 0, 2)
        Me.MenuStrip.Size = New System.Drawing.Size(649, 24)
        Me.MenuStrip.TabIndex = 5
        Me.MenuStrip.Text = "MenuStrip"
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.OpenToolStripMenuItem, Me.FileCloseToolStripMenuItem, Me.ToolStripSeparator1_1_1, Me.SaveToolStripMenuItem, Me.SaveAsToolStripMenuItem, Me.ToolStripSeparator1_1_2, Me.ExitToolStripMenuItem})
        Me.FileMenu.ImageTransparentColor = System.Drawing.SystemColors.ActiveBorder
        Me.FileMenu.Name = "FileMenu"
        Me.FileMenu.Size = New System.Drawing.Size(70, 20)
        Me.FileMenu.Text = "ファイル(&F)"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Image = CType(resources.GetObject("NewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NewToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.NewToolStripMenuItem.Text = "新規作成(&N)"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Image = CType(resources.GetObject("OpenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.OpenToolStripMenuItem.Text = "開く(&O)..."
        '
        'FileCloseToolStripMenuItem
        '
        Me.FileCloseToolStripMenuItem.Name = "FileCloseToolStripMenuItem"
        Me.FileCloseToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.FileCloseToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.FileCloseToolStripMenuItem.Text = "閉じる(&C)"
        '
        'ToolStripSeparator1_1_1
        '
        Me.ToolStripSeparator1_1_1.Name = "ToolStripSeparator1_1_1"
        Me.ToolStripSeparator1_1_1.Size = New System.Drawing.Size(192, 6)
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Image = CType(resources.GetObject("SaveToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SaveToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.SaveToolStripMenuItem.Text = "上書き保存(&S)"
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        Me.SaveAsToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.SaveAsToolStripMenuItem.Text = "名前を付けて保存(&A)..."
        '
        'ToolStripSeparator1_1_2
        '
        Me.ToolStripSeparator1_1_2.Name = "ToolStripSeparator1_1_2"
        Me.ToolStripSeparator1_1_2.Size = New System.Drawing.Size(192, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.ExitToolStripMenuItem.Text = "終了(&X)"
        '
        'EditMenu
        '
        Me.EditMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FoodSelectToolStripMenuItem, Me.FoodDeleteToolStripMenuItem, Me.FoodInsertToolStripMenuItem, Me.ToolStripSeparator1_2_2, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.SelectAllToolStripMenuItem, Me.DeleteSomeToolStripMenuItem, Me.ToolStripSeparator1_2_3, Me.FoodNameToolStripMenuItem, Me.ToolStripSeparator1_2_4, Me.SheetAddToolStripMenuItem, Me.SheetDeleteToolStripMenuItem})
        Me.EditMenu.Name = "EditMenu"
        Me.EditMenu.Size = New System.Drawing.Size(60, 20)
        Me.EditMenu.Text = "編集(&E)"
        '
        'FoodSelectToolStripMenuItem
        '
        Me.FoodSelectToolStripMenuItem.Image = CType(resources.GetObject("FoodSelectToolStripMenuItem.Image"), System.Drawing.Image)
        Me.FoodSelectToolStripMenuItem.Name = "FoodSelectToolStripMenuItem"
        Me.FoodSelectToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.FoodSelectToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.FoodSelectToolStripMenuItem.Text = "食材選択(&S)"
        '
        'FoodDeleteToolStripMenuItem
        '
        Me.FoodDeleteToolStripMenuItem.Image = CType(resources.GetObject("FoodDeleteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.FoodDeleteToolStripMenuItem.Name = "FoodDeleteToolStripMenuItem"
        Me.FoodDeleteToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Delete), System.Windows.Forms.Keys)
        Me.FoodDeleteToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.FoodDeleteToolStripMenuItem.Text = "食材削除(&D)..."
        '
        'FoodInsertToolStripMenuItem
        '
        Me.FoodInsertToolStripMenuItem.Image = CType(resources.GetObject("FoodInsertToolStripMenuItem.Image"), System.Drawing.Image)
        Me.FoodInsertToolStripMenuItem.Name = "FoodInsertToolStripMenuItem"
        Me.FoodInsertToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.FoodInsertToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.FoodInsertToolStripMenuItem.Text = "行挿入(&I)"
        '
        'ToolStripSeparator1_2_2
        '
        Me.ToolStripSeparator1_2_2.Name = "ToolStripSeparator1_2_2"
        Me.ToolStripSeparator1_2_2.Size = New System.Drawing.Size(233, 6)
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Image = CType(resources.GetObject("CopyToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CopyToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.CopyToolStripMenuItem.Text = "コピー(&C)"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Image = CType(resources.GetObject("PasteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PasteToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.PasteToolStripMenuItem.Text = "貼り付け(&P)"
        '
        'SelectAllToolStripMenuItem
        '
        Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
        Me.SelectAllToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.SelectAllToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.SelectAllToolStripMenuItem.Text = "すべてを選択(&A)"
        '
        'DeleteSomeToolStripMenuItem
        '
        Me.DeleteSomeToolStripMenuItem.Name = "DeleteSomeToolStripMenuItem"
        Me.DeleteSomeToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.DeleteSomeToolStripMenuItem.Text = "選択食材一括削除(&Z)"
        '
        'ToolStripSeparator1_2_3
        '
        Me.ToolStripSeparator1_2_3.Name = "ToolStripSeparator1_2_3"
        Me.ToolStripSeparator1_2_3.Size = New System.Drawing.Size(233, 6)
        '
        'FoodNameToolStripMenuItem
        '
        Me.FoodNameToolStripMenuItem.Image = CType(resources.GetObject("FoodNameToolStripMenuItem.Image"), System.Drawing.Image)
        Me.FoodNameToolStripMenuItem.Name = "FoodNameToolStripMenuItem"
        Me.FoodNameToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.FoodNameToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.FoodNameToolStripMenuItem.Text = "献立名設定(&N)..."
        '
        'ToolStripSeparator1_2_4
        '
        Me.ToolStripSeparator1_2_4.Name = "ToolStripSeparator1_2_4"
        Me.ToolStripSeparator1_2_4.Size = New System.Drawing.Size(233, 6)
        '
        'SheetAddToolStripMenuItem
        '
        Me.SheetAddToolStripMenuItem.Image = CType(resources.GetObject("SheetAddToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SheetAddToolStripMenuItem.Name = "SheetAddToolStripMenuItem"
        Me.SheetAddToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys)
        Me.SheetAddToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.SheetAddToolStripMenuItem.Text = "献立カード追加(&X)"
        '
        'SheetDeleteToolStripMenuItem
        '
        Me.SheetDeleteToolStripMenuItem.Image = CType(resources.GetObject("SheetDeleteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SheetDeleteToolStripMenuItem.Name = "SheetDeleteToolStripMenuItem"
        Me.SheetDeleteToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Delete), System.Windows.Forms.Keys)
        Me.SheetDeleteToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.SheetDeleteToolStripMenuItem.Text = "献立カード削除(&Y)..."
        '
        'CalPrint
        '
        Me.CalPrint.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CalAllToolStripMenuItem})
        Me.CalPrint.Name = "CalPrint"
        Me.CalPrint.Size = New System.Drawing.Size(91, 20)
        Me.CalPrint.Text = "計算･印刷(&C)"
        '
        'CalAllToolStripMenuItem
        '
        Me.CalAllToolStripMenuItem.Image = CType(resources.GetObject("CalAllToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CalAllToolStripMenuItem.Name = "CalAllToolStripMenuItem"
        Me.CalAllToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.CalAllToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.CalAllToolStripMenuItem.Text = "献立の計算･印刷(&T)..."
        '
        'ToolsMenu
        '
        Me.ToolsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionDisplayToolStripMenuItem, Me.OptionPrintToolStripMenuItem, Me.ToolBarToolStripMenuItem})
        Me.ToolsMenu.Name = "ToolsMenu"
        Me.ToolsMenu.Size = New System.Drawing.Size(81, 20)
        Me.ToolsMenu.Text = "オプション(&O)"
        '
        'OptionDisplayToolStripMenuItem
        '
        Me.OptionDisplayToolStripMenuItem.Name = "OptionDisplayToolStripMenuItem"
        Me.OptionDisplayToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.OptionDisplayToolStripMenuItem.Text = "表示設定(&D)..."
        '
        'OptionPrintToolStripMenuItem
        '
        Me.OptionPrintToolStripMenuItem.Name = "OptionPrintToolStripMenuItem"
        Me.OptionPrintToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.OptionPrintToolStripMenuItem.Text = "印刷設定(&P)..."
        '
        'ToolBarToolStripMenuItem
        '
        Me.ToolBarToolStripMenuItem.Checked = True
        Me.ToolBarToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolBarToolStripMenuItem.Name = "ToolBarToolStripMenuItem"
        Me.ToolBarToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.ToolBarToolStripMenuItem.Text = "ツールバー表示(&T)"
        '
        'WindowsMenu
        '
        Me.WindowsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewWindowToolStripMenuItem, Me.CascadeToolStripMenuItem, Me.TileVerticalToolStripMenuItem, Me.TileHorizontalToolStripMenuItem, Me.CloseAllToolStripMenuItem, Me.ArrangeIconsToolStripMenuItem})
        Me.WindowsMenu.Name = "WindowsMenu"
        Me.WindowsMenu.Size = New System.Drawing.Size(83, 20)
        Me.WindowsMenu.Text = "ウィンドウ(&W)"
        '
        'NewWindowToolStripMenuItem
        '
        Me.NewWindowToolStripMenuItem.Name = "NewWindowToolStripMenuItem"
        Me.NewWindowToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.NewWindowToolStripMenuItem.Text = "新しいウィンドウを開く(&N)"
        '
        'CascadeToolStripMenuItem
        '
        Me.CascadeToolStripMenuItem.Name = "CascadeToolStripMenuItem"
        Me.CascadeToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.CascadeToolStripMenuItem.Text = "重ねて表示(&C)"
        '
        'TileVerticalToolStripMenuItem
        '
        Me.TileVerticalToolStripMenuItem.Name = "TileVerticalToolStripMenuItem"
        Me.TileVerticalToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.TileVerticalToolStripMenuItem.Text = "左右に並べて表示(&V)"
        '
        'TileHorizontalToolStripMenuItem
        '
        Me.TileHorizontalToolStripMenuItem.Name = "TileHorizontalToolStripMenuItem"
        Me.TileHorizontalToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.TileHorizontalToolStripMenuItem.Text = "上下に並べて表示(&H)"
        '
        'CloseAllToolStripMenuItem
        '
        Me.CloseAllToolStripMenuItem.Name = "CloseAllToolStripMenuItem"
        Me.CloseAllToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.CloseAllToolStripMenuItem.Text = "すべて閉じる(&L)"
        '
        'ArrangeIconsToolStripMenuItem
        '
        Me.ArrangeIconsToolStripMenuItem.Name = "ArrangeIconsToolStripMenuItem"
        Me.ArrangeIconsToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.ArrangeIconsToolStripMenuItem.Text = "アイコンの整列(&A)"
        '
        'HelpMenu
        '
        Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContentsToolStripMenuItem, Me.IndexToolStripMenuItem, Me.ToolStripSeparator8, Me.AboutToolStripMenuItem})
        Me.HelpMenu.Name = "HelpMenu"
        Me.HelpMenu.Size = New System.Drawing.Size(67, 20)
        Me.HelpMenu.Text = "ヘルプ(&H)"
        '
        'ContentsToolStripMenuItem
        '
        Me.ContentsToolStripMenuItem.Image = CType(resources.GetObject("ContentsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ContentsToolStripMenuItem.Name = "ContentsToolStripMenuItem"
        Me.ContentsToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.ContentsToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.ContentsToolStripMenuItem.Text = "目次(&C)"
        '
        'IndexToolStripMenuItem
        '
        Me.IndexToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.IndexToolStripMenuItem.Name = "IndexToolStripMenuItem"
        Me.IndexToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.IndexToolStripMenuItem.Text = "キーワード(&K)"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(170, 6)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.AboutToolStripMenuItem.Text = "バージョン情報(&A)..."
        '
        'ToolStrip
        '
        Me.ToolStrip.Font = New System.Drawing.Font("Meiryo UI", 9.0!)
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripButton, Me.OpenToolStripButton, Me.SaveToolStripButton, Me.ToolStripSeparator2_1, Me.FoodSelectToolStripButton, Me.FoodDeleteToolStripButton, Me.FoodInsertToolStripButton, Me.ToolStripSeparator2_4, Me.CopyToolStripButton, Me.PasteToolStripButton, Me.ToolStripSeparator2_6, Me.NameToolStripButton, Me.ToolStripSeparator2_2, Me.SheetInsertToolStripButton, Me.SheetDeleteToolStripButton, Me.ToolStripSeparator2_5, Me.CalAllToolStripButton, Me.ToolStripSeparator2_3, Me.HelpToolStripButton})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(649, 25)
        Me.ToolStrip.TabIndex = 6
        Me.ToolStrip.Text = "ToolStrip"
        '
        'NewToolStripButton
        '
        Me.NewToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.NewToolStripButton.Image = CType(resources.GetObject("NewToolStripButton.Image"), System.Drawing.Image)
        Me.NewToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.NewToolStripButton.Name = "NewToolStripButton"
        Me.NewToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.NewToolStripButton.Text = "新規作成"
        '
        'OpenToolStripButton
        '
        Me.OpenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OpenToolStripButton.Image = CType(resources.GetObject("OpenToolStripButton.Image"), System.Drawing.Image)
        Me.OpenToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.OpenToolStripButton.Name = "OpenToolStripButton"
        Me.OpenToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.OpenToolStripButton.Text = "開く"
        '
        'SaveToolStripButton
        '
        Me.SaveToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveToolStripButton.Image = CType(resources.GetObject("SaveToolStripButton.Image"), System.Drawing.Image)
        Me.SaveToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        Me.SaveToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.SaveToolStripButton.Text = "上書き保存"
        '
        'ToolStripSeparator2_1
        '
        Me.ToolStripSeparator2_1.Name = "ToolStripSeparator2_1"
        Me.ToolStripSeparator2_1.Size = New System.Drawing.Size(6, 25)
        '
        'FoodSelectToolStripButton
        '
        Me.FoodSelectToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FoodSelectToolStripButton.Image = CType(resources.GetObject("FoodSelectToolStripButton.Image"), System.Drawing.Image)
        Me.FoodSelectToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FoodSelectToolStripButton.Name = "FoodSelectToolStripButton"
        Me.FoodSelectToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.FoodSelectToolStripButton.Text = "食材選択"
        '
        'FoodDeleteToolStripButton
        '
        Me.FoodDeleteToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FoodDeleteToolStripButton.Image = CType(resources.GetObject("FoodDeleteToolStripButton.Image"), System.Drawing.Image)
        Me.FoodDeleteToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FoodDeleteToolStripButton.Name = "FoodDeleteToolStripButton"
        Me.FoodDeleteToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.FoodDeleteToolStripButton.Text = "食品削除"
        '
        'FoodInsertToolStripButton
        '
        Me.FoodInsertToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FoodInsertToolStripButton.Image = CType(resources.GetObject("FoodInsertToolStripButton.Image"), System.Drawing.Image)
        Me.FoodInsertToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FoodInsertToolStripButton.Name = "FoodInsertToolStripButton"
        Me.FoodInsertToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.FoodInsertToolStripButton.Text = "行挿入"
        '
        'ToolStripSeparator2_4
        '
        Me.ToolStripSeparator2_4.Name = "ToolStripSeparator2_4"
        Me.ToolStripSeparator2_4.Size = New System.Drawing.Size(6, 25)
        '
        'CopyToolStripButton
        '
        Me.CopyToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CopyToolStripButton.Image = CType(resources.GetObject("CopyToolStripButton.Image"), System.Drawing.Image)
        Me.CopyToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CopyToolStripButton.Name = "CopyToolStripButton"
        Me.CopyToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.CopyToolStripButton.Text = "コピー"
        '
        'PasteToolStripButton
        '
        Me.PasteToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PasteToolStripButton.Image = CType(resources.GetObject("PasteToolStripButton.Image"), System.Drawing.Image)
        Me.PasteToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PasteToolStripButton.Name = "PasteToolStripButton"
        Me.PasteToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.PasteToolStripButton.Text = "貼り付け"
        '
        'ToolStripSeparator2_6
        '
        Me.ToolStripSeparator2_6.Name = "ToolStripSeparator2_6"
        Me.ToolStripSeparator2_6.Size = New System.Drawing.Size(6, 25)
        '
        'NameToolStripButton
        '
        Me.NameToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.NameToolStripButton.Image = CType(resources.GetObject("NameToolStripButton.Image"), System.Drawing.Image)
        Me.NameToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NameToolStripButton.Name = "NameToolStripButton"
        Me.NameToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.NameToolStripButton.Text = "献立名設定"
        '
        'ToolStripSeparator2_2
        '
        Me.ToolStripSeparator2_2.Name = "ToolStripSeparator2_2"
        Me.ToolStripSeparator2_2.Size = New System.Drawing.Size(6, 25)
        '
        'SheetInsertToolStripButton
        '
        Me.SheetInsertToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SheetInsertToolStripButton.Image = CType(resources.GetObject("SheetInsertToolStripButton.Image"), System.Drawing.Image)
        Me.SheetInsertToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SheetInsertToolStripButton.Name = "SheetInsertToolStripButton"
        Me.SheetInsertToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.SheetInsertToolStripButton.Text = "献立シート追加"
        '
        'SheetDeleteToolStripButton
        '
        Me.SheetDeleteToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SheetDeleteToolStripButton.Image = CType(resources.GetObject("SheetDeleteToolStripButton.Image"), System.Drawing.Image)
        Me.SheetDeleteToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SheetDeleteToolStripButton.Name = "SheetDeleteToolStripButton"
        Me.SheetDeleteToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.SheetDeleteToolStripButton.Text = "献立シート削除"
        '
        'ToolStripSeparator2_5
        '
        Me.ToolStripSeparator2_5.Name = "ToolStripSeparator2_5"
        Me.ToolStripSeparator2_5.Size = New System.Drawing.Size(6, 25)
        '
        'CalAllToolStripButton
        '
        Me.CalAllToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CalAllToolStripButton.Image = CType(resources.GetObject("CalAllToolStripButton.Image"), System.Drawing.Image)
        Me.CalAllToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CalAllToolStripButton.Name = "CalAllToolStripButton"
        Me.CalAllToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.CalAllToolStripButton.Text = "献立計算"
        '
        'ToolStripSeparator2_3
        '
        Me.ToolStripSeparator2_3.Name = "ToolStripSeparator2_3"
        Me.ToolStripSeparator2_3.Size = New System.Drawing.Size(6, 25)
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HelpToolStripButton.Image = CType(resources.GetObject("HelpToolStripButton.Image"), System.Drawing.Image)
        Me.HelpToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.HelpToolStripButton.Text = "ヘルプ"
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = "OpenFileDialog1"
        '
        'MainContextMenu
        '
        Me.MainContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FoodSelectPopMenuItem, Me.FoodDeletePopMenuItem, Me.FoodInsertPopMenuItem, Me.ToolStripSeparator1, Me.CopyPopMenuItem, Me.PastePopMenuItem, Me.ToolStripSeparator2, Me.FoodNamePopMenuItem, Me.ToolStripSeparator3, Me.SheetAddPopMenuItem, Me.SheetDeletePopMenuItem})
        Me.MainContextMenu.Name = "MainContextMenu"
        Me.MainContextMenu.Size = New System.Drawing.Size(163, 198)
        '
        'FoodSelectPopMenuItem
        '
        Me.FoodSelectPopMenuItem.Image = CType(resources.GetObject("FoodSelectPopMenuItem.Image"), System.Drawing.Image)
        Me.FoodSelectPopMenuItem.Name = "FoodSelectPopMenuItem"
        Me.FoodSelectPopMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.FoodSelectPopMenuItem.Text = "食材選択(&S)"
        '
        'FoodDeletePopMenuItem
        '
        Me.FoodDeletePopMenuItem.Image = CType(resources.GetObject("FoodDeletePopMenuItem.Image"), System.Drawing.Image)
        Me.FoodDeletePopMenuItem.Name = "FoodDeletePopMenuItem"
        Me.FoodDeletePopMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.FoodDeletePopMenuItem.Text = "食材削除(&D)"
        '
        'FoodInsertPopMenuItem
        '
        Me.FoodInsertPopMenuItem.Image = CType(resources.GetObject("FoodInsertPopMenuItem.Image"), System.Drawing.Image)
        Me.FoodInsertPopMenuItem.Name = "FoodInsertPopMenuItem"
        Me.FoodInsertPopMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.FoodInsertPopMenuItem.Text = "行挿入(&I)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(159, 6)
        '
        'CopyPopMenuItem
        '
        Me.CopyPopMenuItem.Image = CType(resources.GetObject("CopyPopMenuItem.Image"), System.Drawing.Image)
        Me.CopyPopMenuItem.Name = "CopyPopMenuItem"
        Me.CopyPopMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.CopyPopMenuItem.Text = "コピー(&C)"
        '
        'PastePopMenuItem
        '
        Me.PastePopMenuItem.Image = CType(resources.GetObject("PastePopMenuItem.Image"), System.Drawing.Image)
        Me.PastePopMenuItem.Name = "PastePopMenuItem"
        Me.PastePopMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.PastePopMenuItem.Text = "貼り付け(&P)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(159, 6)
        '
        'FoodNamePopMenuItem
        '
        Me.FoodNamePopMenuItem.Image = CType(resources.GetObject("FoodNamePopMenuItem.Image"), System.Drawing.Image)
        Me.FoodNamePopMenuItem.Name = "FoodNamePopMenuItem"
        Me.FoodNamePopMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.FoodNamePopMenuItem.Text = "献立名設定(&N)"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(159, 6)
        '
        'SheetAddPopMenuItem
        '
        Me.SheetAddPopMenuItem.Image = CType(resources.GetObject("SheetAddPopMenuItem.Image"), System.Drawing.Image)
        Me.SheetAddPopMenuItem.Name = "SheetAddPopMenuItem"
        Me.SheetAddPopMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.SheetAddPopMenuItem.Text = "献立カード追加(&X)"
        '
        'SheetDeletePopMenuItem
        '
        Me.SheetDeletePopMenuItem.Image = CType(resources.GetObject("SheetDeletePopMenuItem.Image"), System.Drawing.Image)
        Me.SheetDeletePopMenuItem.Name = "SheetDeletePopMenuItem"
        Me.SheetDeletePopMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.SheetDeletePopMenuItem.Text = "献立カード削除(&Y)"
        '
        'HelpPro
        '
        Me.HelpPro.HelpNamespace = ""
        '
        'mainfrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(649, 372)
        Me.ContextMenuStrip = Me.MainContextMenu
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.MenuStrip)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Meiryo UI", 9.0!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "mainfrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "APPRON  Ver.6.0 for Windows"
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.MainContextMenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ContentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IndexToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ArrangeIconsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewWindowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WindowsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CascadeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TileVerticalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TileHorizontalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionPrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2_2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents NewToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents OpenToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2_1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1_1_2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1_1_1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents EditMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1_2_2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SelectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CalPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CalAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents MainContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents FoodSelectToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents FoodInsertToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents FoodDeleteToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SheetInsertToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SheetDeleteToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CalAllToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2_3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FoodSelectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FoodDeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FoodInsertToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FoodNameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1_2_3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1_2_4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SheetAddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SheetDeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2_4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NameToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents FileCloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionDisplayToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolBarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2_5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CopyToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PasteToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2_6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteSomeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FoodSelectPopMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FoodDeletePopMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FoodInsertPopMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CopyPopMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PastePopMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FoodNamePopMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SheetAddPopMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SheetDeletePopMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PageSetupDlg As System.Windows.Forms.PageSetupDialog
    Friend WithEvents HelpPro As System.Windows.Forms.HelpProvider

End Class
End Namespace
