' Builds a summary of every menu tab in the active child window inside TotaldGrid, lets the user
' tick which menus count, and exports the result as printed pages, an Excel workbook, a CSV file
' or a QR image. Load fills a general view with one row per menu under a frozen total row. The
' group command rebuilds the same grid with one row per food group. Each view also leaves an
' ordered list of short string nodes in PProcn, and PrintPage and the Excel and CSV exporters all
' walk that list, so its node grammar ties them together. menuflag, indexed by tab position,
' decides which menus enter every total.
Namespace appron
Public Class resultfrm
    ''' <summary>
    ''' Nodes are read by PrintPage and the Excel and CSV exporters, and the first letter picks the
    ''' kind. F is the column headers, L a rule, S a blank step and T the total row. M and G carry a
    ''' tab or group number before the dash: a suffix N marks a heading, G{g}-D a group subtotal,
    ''' M{tab}-0 the menu's own sum row (grid row 0), and any other number after the dash a grid row
    ''' of that tab.
    ''' </summary>
    Private PProcn As Collection    ' 印刷データコレクション
    ''' <summary>
    ''' 1-based position in PProcn. It survives between PrintPage calls, so each new page resumes at
    ''' the node after the last one drawn. It is set to 1 before a preview or print and again when
    ''' the last node is drawn.
    ''' </summary>
    Private PProcP As Integer       ' 印刷データ現在ノード
    ''' <summary>
    ''' True for the general view, where column 0 holds the checkboxes. False for the food-group
    ''' view, where that column has been removed. The total-row output and the click handler branch
    ''' on it.
    ''' </summary>
    Private dispState As Boolean    ' 計算表示状況 (true:一般 false:群別)
    ''' <summary>
    ''' One collection per food group, GROUP_NUM + 1 in all, each holding the "G{tab}-{row}" nodes
    ''' of that group's ingredients. It is rebuilt every time the group view is made, and the Excel
    ''' subtotal formulas take their row counts from it.
    ''' </summary>
    Private PProcg() As Collection  ' 群別コレクション

    ''' <summary>
    ''' Builds the general view. TotaldGrid gets one more column than the grid handed back by
    ''' GetTabGrid, so source column k shows at column k + 1 and a leading column is free for the
    ''' checkboxes. Row 0 is the total row, and menu tab n lands on row n + 1. The general-view menu
    ''' command re-runs this handler to rebuild everything from scratch, including a fresh PProcn.
    ''' </summary>
    Private Sub resultfrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim dispgrid As New DataGridView        ' 図表データグリッドビュー
        Dim disptab As New TabControl           ' 図表有りのタブコントロール
        Dim tabcount As Integer                 ' 図表数
        Dim dispcolcount As Integer             ' 列数
        Dim comptotal() As Double               ' 成分用総計
        Dim compnullstate() As Boolean          ' 成分「なし」状況

        ' オブジェクト設定
        PProcn = New Collection
        dispState = True

        ' 全図表からタブコントロールオブジェクト取得
        GetTabGrid(mainfrm.ActiveMdiChild, disptab, dispgrid)
        ' The column layout and count come from this grid; every tab's grid is then read with the
        ' same column indexes.
        dispcolcount = dispgrid.ColumnCount

        ' 変数配列サイズ確保
        ReDim comptotal(dispcolcount - 3)
        ReDim compnullstate(dispcolcount - 3)

        ' 献立ビュー画面クリア
        TotaldGrid.Columns.Clear()

        ' タイトル行・列数を設定
        TotaldGrid.RowCount = 1
        ' The copy loop carries each source column's Tag, which later selects the decimal places
        ' through CompPP. The two header names set after the loop overwrite the copied ones above
        ' source columns 0 and 1, because those columns here hold the ingredient count and the tab
        ' title.
        TotaldGrid.ColumnCount = dispcolcount + 1
        For dispcount As Integer = 1 To dispcolcount
            TotaldGrid.Columns(dispcount).Name = dispgrid.Columns(dispcount - 1).Name
            TotaldGrid.Columns(dispcount).SortMode = DataGridViewColumnSortMode.NotSortable
            TotaldGrid.Columns(dispcount).ReadOnly = True
            TotaldGrid.Columns(dispcount).Tag = dispgrid.Columns(dispcount - 1).Tag
        Next
        TotaldGrid.Columns(1).Name = "食材数"
        TotaldGrid.Columns(2).Name = "献立名"
        TotaldGrid.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

        ' 総計列表示
        TotaldGrid(2, 0).Value = "【 総計 】"
        ' Row 0 is labelled as the total and frozen, so it stays visible while menu rows scroll
        ' under it.
        TotaldGrid(2, 0).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        TotaldGrid.Rows(0).DefaultCellStyle.BackColor = Color.Linen
        TotaldGrid.Rows(0).Frozen = True

        ' 総計列初期化
        For dispcount As Integer = 0 To dispcolcount - 3
            comptotal(dispcount) = 0
            compnullstate(dispcount) = True
        Next

        ' 献立ビュー画面に表示
        For tabcount = 0 To disptab.TabCount - 1
            ' Each tab adds one row, so the new row's index is tab + 1. Controls(0) of the tab
            ' page is taken as that menu's grid.
            TotaldGrid.RowCount += 1

            ' 表示するDataGridViewオブジェクト取得
            dispgrid = disptab.TabPages(tabcount).Controls(0)

            ' 食材数を調べる
            Dim numberofIngredient As Integer = 0
            ' Rows from 1 on with a non-empty ID in column 0 are counted. Row 0 is the menu's sum
            ' row and blank rows are skipped. For example, a grid with IDs in 3 of its 5 data rows
            ' reports 3.
            For ingcount As Integer = 1 To dispgrid.RowCount - 1
                If dispgrid(0, ingcount).Value <> "" Then numberofIngredient = numberofIngredient + 1
            Next

            ' 出力行データ設定
            TotaldGrid(1, TotaldGrid.RowCount - 1).Value = numberofIngredient
            TotaldGrid(2, TotaldGrid.RowCount - 1).Value = disptab.TabPages(tabcount).Text

            ' 行データ設定
            For dispcount As Integer = 0 To dispcolcount - 3
                ' Row 0 of the menu grid holds that menu's sums. Its column k is shown at
                ' TotaldGrid column k + 1 for every menu, ticked or not.
                TotaldGrid((dispcount + 3), TotaldGrid.RowCount - 1).Value = dispgrid((dispcount + 2), 0).Value
                ' Only menus whose menuflag is set are added to the total. For example, ticked
                ' menus with 500 and 300 give 800, and with the second unticked the total is 500.
                If dispgrid((dispcount + 2), 0).Value <> "" And menuflag(tabcount) Then
                    comptotal(dispcount) += CDbl(dispgrid((dispcount + 2), 0).Value)
                    compnullstate(dispcount) = False
                End If
            Next
        Next

        ' 総計行データ設定
        For dispcount As Integer = 0 To dispcolcount - 3
            ' Decimal places come from the column Tag of the grid last read in the loop, so the
            ' format follows that grid's layout. A column with no counted value is cleared rather
            ' than set to 0.
            If compnullstate(dispcount) = False Then
                TotaldGrid((dispcount + 3), 0).Value = Format(comptotal(dispcount), VAL_FMT(CompPP(dispgrid.Columns(dispcount + 2).Tag).Float))
            Else
                TotaldGrid(dispcount + 3, 0).Value = ""
            End If
        Next

        ' 行チェックボックス
        With TotaldGrid
            ' Only menu rows get a checkbox cell; the total row keeps a plain cell.
            For dispcount As Integer = 1 To .RowCount - 1
                .Rows(dispcount).Cells(0) = New DataGridViewCheckBoxCell
                ' Mono's Cells(i) = inserts the new cell rather than replacing: the pushed-on one goes.
                .Rows(dispcount).Cells.RemoveAt(1)
                .Rows(dispcount).Cells(0).Value = False
                .Rows(dispcount).Cells(0).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Next
        End With

        ' 行文字色設定
        For tabcount = 0 To disptab.TabCount - 1
            ' Tick state and text colour mirror menuflag: counted rows are black and the others
            ' grey. Each tab is selected in turn, and the loop ends on the first tab.
            If menuflag(tabcount) Then
                TotaldGrid(0, tabcount + 1).Value = True
                TotaldGrid.Rows(tabcount + 1).DefaultCellStyle.ForeColor = Color.Black
            Else
                TotaldGrid(0, tabcount + 1).Value = False
                TotaldGrid.Rows(tabcount + 1).DefaultCellStyle.ForeColor = Color.Gray
            End If
            disptab.SelectedTab = disptab.TabPages(tabcount)
        Next
        ' This line needs at least one tab page.
        disptab.SelectedTab = disptab.TabPages(0)

        ' カレントセルを総計行に戻す
        TotaldGrid.CurrentCell = TotaldGrid(2, 0)

        ' 初期状態
        dispState = True
        ' The general view is the starting state. QR export is enabled only here; the group view
        ' disables it.
        PrintMenuCalcNormal.Checked = True
        PrintMenuCalcGroup.Checked = False
        PrintMenuFileQR.Enabled = True

        ' 画面設定読込み
        With My.Computer.Registry
            ' Window position and size come from the registry, defaulting to 125, 125 and 657 ×
            ' 391 when absent. The 計算終了 handler writes them back.
            Me.Location = New System.Drawing.Point(CType(.GetValue("HKEY_CURRENT_USER\software\APPRONV60", "result_x", 125), Integer),
                                                   CType(.GetValue("HKEY_CURRENT_USER\software\APPRONV60", "result_y", 125), Integer))
            Me.Width = CType(.GetValue("HKEY_CURRENT_USER\software\APPRONV60", "result_w", 657), Integer)
            Me.Height = CType(.GetValue("HKEY_CURRENT_USER\software\APPRONV60", "result_h", 391), Integer)
        End With
        ' Page orientation and margins are restored before anything can print.
        LoadPrintSettings()

    End Sub

    ' 印刷設定読込み (Load, and the page setup before it opens): SavePrintSettings writes them.
    Friend Sub LoadPrintSettings()
        ' Called from Load and from the page setup before it opens. Landscape defaults to True and
        ' each margin to 59; PageSettings margins are in hundredths of an inch.
        With My.Computer.Registry
            ' The value is stored as the text "True" or "False", so CType turns it back into a
            ' Boolean, and the default is given in the same text form.
            PrintDocs.DefaultPageSettings.Landscape =
                CType(.GetValue("HKEY_CURRENT_USER\software\APPRONV60", "PrintSetLandScape", Boolean.TrueString), Boolean)
            PrintDocs.DefaultPageSettings.Margins.Top =
                CType(.GetValue("HKEY_CURRENT_USER\software\APPRONV60", "PrintSetTop", 59), Integer)
            PrintDocs.DefaultPageSettings.Margins.Bottom =
                CType(.GetValue("HKEY_CURRENT_USER\software\APPRONV60", "PrintSetBottom", 59), Integer)
            PrintDocs.DefaultPageSettings.Margins.Left =
                CType(.GetValue("HKEY_CURRENT_USER\software\APPRONV60", "PrintSetLeft", 59), Integer)
            PrintDocs.DefaultPageSettings.Margins.Right =
                CType(.GetValue("HKEY_CURRENT_USER\software\APPRONV60", "PrintSetRight", 59), Integer)
        End With

    End Sub

    ' [ファイル] - [計算終了]
    Private Sub PrintMenuFileCancel_Click(sender As Object, e As EventArgs) Handles PrintMenuFileCancel.Click
        ' Saves the geometry that Load reads on the next opening, then the print settings, and
        ' only then closes the form.
        With My.Computer.Registry
            .SetValue("HKEY_CURRENT_USER\software\APPRONV60", "result_x", Me.Location.X)
            .SetValue("HKEY_CURRENT_USER\software\APPRONV60", "result_y", Me.Location.Y)
            .SetValue("HKEY_CURRENT_USER\software\APPRONV60", "result_w", Me.Width)
            .SetValue("HKEY_CURRENT_USER\software\APPRONV60", "result_h", Me.Height)
        End With
        SavePrintSettings()
        Me.Close()
    End Sub

    ' 印刷設定を登録 (計算終了, and the page setup's OK): Load reads them back.
    Friend Sub SavePrintSettings()
        With My.Computer.Registry
            ' SetValue writes the Boolean through its text form, which is what LoadPrintSettings
            ' parses back.
            .SetValue("HKEY_CURRENT_USER\software\APPRONV60", "PrintSetLandScape", PrintDocs.DefaultPageSettings.Landscape)
            .SetValue("HKEY_CURRENT_USER\software\APPRONV60", "PrintSetTop", PrintDocs.DefaultPageSettings.Margins.Top)
            .SetValue("HKEY_CURRENT_USER\software\APPRONV60", "PrintSetBottom", PrintDocs.DefaultPageSettings.Margins.Bottom)
            .SetValue("HKEY_CURRENT_USER\software\APPRONV60", "PrintSetLeft", PrintDocs.DefaultPageSettings.Margins.Left)
            .SetValue("HKEY_CURRENT_USER\software\APPRONV60", "PrintSetRight", PrintDocs.DefaultPageSettings.Margins.Right)
        End With
    End Sub

    ' [集計] - [一般集計]
    Private Sub PrintMenuCalcNormal_Click(sender As Object, e As EventArgs) Handles PrintMenuCalcNormal.Click
        ' Switches back only from the group view. Re-running Load rebuilds the columns, rows,
        ' totals and PProcn, while PProcg is left as it is.
        If dispState = False Then
            dispState = True
            PrintMenuCalcNormal.Checked = True
            PrintMenuCalcGroup.Checked = False
            PrintMenuFileQR.Enabled = True
            resultfrm_Load(sender, e)
        End If
    End Sub

    ' [集計] - [群別集計]
    Private Sub PrintMenuCalcGroup_Click(sender As Object, e As EventArgs) Handles PrintMenuCalcGroup.Click
        ' Rebuilds TotaldGrid as one row per food group and fills PProcn with group nodes.
        ' Switching runs only from the general view, because it relies on that view's column
        ' layout and its menu-row count.
        Dim disptab As New TabControl
        Dim dispgrid As New DataGridView
        Dim disptabcount As Integer

        ' 一般集計の場合のみ実行
        If dispState = True Then
            ' Slots 0 to GROUP_NUM, one per group. The menu count is taken from TotaldGrid's rows
            ' minus the total row before any row is removed.
            ReDim PProcg(GROUP_NUM)

            ' 待機メッセージ表示
            WaitingMsgfrm.TopMost = True
            WaitingMsgfrm.Show()

            ' タブコントロール・データグリッドビューの取得
            GetTabGrid(mainfrm.ActiveMdiChild, disptab, dispgrid)

            ' 献立数
            disptabcount = TotaldGrid.RowCount - 1

            ' 集計方法を変更
            dispState = False
            PrintMenuCalcNormal.Checked = False
            PrintMenuCalcGroup.Checked = True
            ' The QR export works only in the general view, so it is disabled here.
            PrintMenuFileQR.Enabled = False

            ' 食品名を食品群に置換え
            ' 列、行削除と行追加
            TotaldGrid.Columns.RemoveAt(0)
            ' With the checkbox column dropped, every column shifts left by one. The count column
            ' becomes column 0, the title column becomes column 1, and source column k lines up
            ' with TotaldGrid column k, which the summing below and the PrintPage subtotal rely
            ' on. Row 0 keeps its totals under the same shift, and RemoveAt(1) repeated once per
            ' menu leaves only that row.
            For loops As Integer = 1 To disptabcount
                TotaldGrid.Rows.RemoveAt(1)
            Next
            ' Group g gets row g + 1, directly under the total row.
            For loops As Integer = 0 To GROUP_NUM
                PProcg(loops) = New Collection
                TotaldGrid.Rows.Add()
            Next

            ' 食品群列追加
            TotaldGrid.Columns(0).Name = "群番号"
            ' Group names are taken in order from indexfrm's list, so that list needs an item for
            ' each index 0 to GROUP_NUM.
            TotaldGrid.Columns(1).Name = "食品群名"
            ' Group numbers are shown 1-based.
            For loops As Integer = 0 To GROUP_NUM
                ' 群番号
                TotaldGrid(0, loops + 1).Value = CStr(loops + 1)
                ' 食品群名
                TotaldGrid(1, loops + 1).Value = indexfrm.IndexListBox.Items.Item(loops)
            Next

            ' データグリッドビュー作成
            For tabcount As Integer = 1 To disptabcount
                ' 計算対象の献立のみ
                If menuflag(tabcount - 1) Then
                    ' Only ticked menus are read. The loop counter is 1-based here, so the tab
                    ' index is tabcount - 1.
                    dispgrid = disptab.TabPages(tabcount - 1).Controls(0)
                    For ingcount As Integer = 1 To dispgrid.RowCount - 1
                        If dispgrid(0, ingcount).Value <> "" Then
                            ' The group number is the first two characters of the ID. For example,
                            ' an ID starting "03" gives 3, so the row goes to PProcg(2) and to
                            ' TotaldGrid row 3.
                            Dim item As Integer = CStr(dispgrid(0, ingcount).Value).Substring(0, 2)
                            ' The node records tab and row, so print and export can fetch the
                            ' row's cells later.
                            PProcg(item - 1).Add("G" + CStr(tabcount - 1) + "-" + CStr(ingcount))
                            For dispcount As Integer = 2 To dispgrid.ColumnCount - 1
                                ' Sums build up as strings. An untouched cell reads as 0 through
                                ' CDbl, so adding 120 then 35.5 leaves "155.5". Empty source cells
                                ' add nothing.
                                If dispgrid(dispcount, ingcount).Value <> "" Then
                                    ' 成分単位があれば和集計する
                                    TotaldGrid(dispcount, item).Value = CStr(CDbl(TotaldGrid(dispcount, item).Value) +
                                                                        CDbl(dispgrid(dispcount, ingcount).Value))
                                End If
                            Next
                        End If
                    Next
                End If
            Next

            ' データグリッドビュー少数点処理
            For dispcount As Integer = 2 To TotaldGrid.ColumnCount - 1
                For ingcount As Integer = 0 To TotaldGrid.RowCount - 1
                    ' Formats every non-empty numeric cell, the total row included. A group that
                    ' received no value keeps blank cells.
                    If TotaldGrid(dispcount, ingcount).Value <> "" Then
                        TotaldGrid(dispcount, ingcount).Value = Format(CDbl(TotaldGrid(dispcount, ingcount).Value),
                                                                   VAL_FMT(CompPP(TotaldGrid.Columns(dispcount).Tag).Float))
                    End If
                Next
            Next

            ' コレクション再設定
            PProcn.Clear()
            ' For each group the sequence is heading, rule, column headers, rule, its ingredient
            ' rows, rule, subtotal, rule and a blank step. CollectionSet leaves PProcn alone in
            ' this view, so this list is what print and the exporters walk.
            For groupindex As Integer = 0 To GROUP_NUM
                ' 群別見出し設定
                PProcn.Add("G" + CStr(groupindex) + "-N")
                PProcn.Add("L")
                ' 食品名項目設定
                PProcn.Add("F")
                PProcn.Add("L")
                ' 食品名設定
                For ingcount As Integer = 1 To PProcg(groupindex).Count
                    PProcn.Add(PProcg(groupindex)(ingcount))
                Next
                PProcn.Add("L")
                ' 群別集計設定
                PProcn.Add("G" + CStr(groupindex) + "-D")
                PProcn.Add("L")
                PProcn.Add("S")
            Next
            ' A rule, the grand total and a closing rule end the list for both views.
            PProcn.Add("L")
            PProcn.Add("T")
            PProcn.Add("L")

            ' 待機メッセージ非表示
            WaitingMsgfrm.Dispose()
        End If
    End Sub

    ' [印刷] - [プレビュー]
    Private Sub PrintMenuPrintPreview_Click(sender As Object, e As EventArgs) Handles PrintMenuPrintPreview.Click
        ' The nodes are rebuilt and the cursor rewound before the dialog renders pages. Any
        ' failure shows a message instead of the preview.
        CollectionSet()
        PProcP = 1
        Try
            PrintPreviewDlg.Document = PrintDocs
            PrintPreviewDlg.ShowDialog()
        Catch ex As Exception
            MsgBox("プレビューができません。", MsgBoxStyle.Exclamation, "APPRON Ver.6.0")
        End Try
    End Sub

    ' [印刷] - [印刷]
    Private Sub PrintMenuPrintPrint_Click(sender As Object, e As EventArgs) Handles PrintMenuPrintPrint.Click
        CollectionSet()
        PProcP = 1
        Try
            ' Printing starts only after OK in the print dialog, again from the first node.
            PrintDlg.Document = PrintDocs
            If PrintDlg.ShowDialog() = DialogResult.OK Then
                ' Mono's preview leaves its own controller on the document: print through the standard one.
                PrintDocs.PrintController = New Printing.StandardPrintController
                PrintDocs.Print()
            End If
        Catch ex As Exception
            MsgBox("印刷ができません。", MsgBoxStyle.Exclamation, "APPRON Ver.6.0")
        End Try
    End Sub

    ' ページ印刷処理
    Private Sub pdoc_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles PrintDocs.PrintPage
        ' Runs once per page. It sizes every column to fit the printable width, then draws nodes
        ' from PProcP on until the next line would cross the bottom margin, and tells the print
        ' system whether another page follows.
        Dim disptab As New TabControl
        Dim dispgrid As New DataGridView
        Dim tabcount As Integer
        Dim docwidth As Integer
        Dim docheight As Integer
        Dim ppnode As String
        Dim ppntop As Double
        ' Gap in page units added after each drawn line.
        Dim SEPARATOR As Double = 2
        Dim pprectf As RectangleF
        Dim groupnum As Integer
        Dim leftmrg As Integer
        Dim topmrg As Integer
        Dim dispwidth() As Double
        Dim totalwidth As Double
        Dim dispcount As Integer
        Dim ingcount As Integer
        Dim n_row As Integer
        Dim n_cell As Integer
        Dim tabfntheight As Double
        Dim Ft As Font
        Dim TabFt As Font
        Dim sf As StringFormat

        ' 印刷図表取得
        GetTabGrid(mainfrm.ActiveMdiChild, disptab, dispgrid)

        ' ドキュメント名設定
        PrintDocs.DocumentName = mainfrm.ActiveMdiChild.Text

        ' 待機メッセージ表示
        WaitingMsgfrm.TopMost = True
        WaitingMsgfrm.Show()

        ' ページの縦横の長さを計測
        If PrintDocs.DefaultPageSettings.Landscape Then
            ' PaperSize is given upright, so width and height swap in landscape.
            docheight = PrintDocs.DefaultPageSettings.PaperSize.Width
            docwidth = PrintDocs.DefaultPageSettings.PaperSize.Height
        Else
            docheight = PrintDocs.DefaultPageSettings.PaperSize.Height
            docwidth = PrintDocs.DefaultPageSettings.PaperSize.Width
        End If

        ' 印刷可能領域を調べる
        With PrintDocs.DefaultPageSettings
            ' Only the area inside the margins is used. For example, a width of 850 with margins
            ' of 59 and 59 leaves 732.
            docheight = docheight - .Margins.Top - .Margins.Bottom
            docwidth = docwidth - .Margins.Left - .Margins.Right
            leftmrg = .Margins.Left
            topmrg = .Margins.Top
        End With

        ' 列幅の設定
        ReDim dispwidth(dispgrid.ColumnCount - 1)
        ' Each column takes the widest width that column has on any tab, so text from every menu
        ' fits.
        totalwidth = 0
        For dispcount = 0 To dispgrid.ColumnCount - 1
            dispwidth(dispcount) = 0
        Next

        ' 各図表の列幅の最大値を設定
        For tabcount = 0 To disptab.TabCount - 1
            ' 図表の表示DataGridViewオブジェクト取得
            dispgrid = disptab.TabPages(tabcount).Controls(0)
            ' This loop uses each tab's own column count against the array sized from the first
            ' grid, so the grids are expected to share one column count.
            For dispcount = 0 To dispgrid.ColumnCount - 1   ' 表示数値列数LOOP
                If dispgrid.Columns(dispcount).Width > dispwidth(dispcount) Then
                    dispwidth(dispcount) = dispgrid.Columns(dispcount).Width
                End If
            Next
        Next

        ' 各列の幅を印刷幅に合わせて補正
        totalwidth = 0
        ' Some narrow-named columns are widened by 1.4 and the food-name column by 1.1 before the
        ' sum is taken.
        For dispcount = 0 To dispgrid.ColumnCount - 1   ' 表示数値列数LOOP
            ' 一部の特殊な列の幅は広げる
            If dispgrid.Columns(dispcount).Name = "鉄" Or
               dispgrid.Columns(dispcount).Name = "銅" Or
               dispgrid.Columns(dispcount).Name = "ﾘﾝ" Or
               dispgrid.Columns(dispcount).Name = "ｾﾚﾝ" Or
               dispgrid.Columns(dispcount).Name = "ｸﾛﾑ" Or
               dispgrid.Columns(dispcount).Name = "ｾﾘﾝ" Then
                dispwidth(dispcount) = dispwidth(dispcount) * 1.4
            ElseIf dispgrid.Columns(dispcount).Name = "食品名" Then
                dispwidth(dispcount) = dispwidth(dispcount) * 1.1
            End If
            totalwidth = totalwidth + dispwidth(dispcount)
        Next
        For dispcount = 0 To dispgrid.ColumnCount - 1
            ' Widths are scaled so they add up to the printable width. For example, a sum of 800
            ' against a width of 1000 multiplies every column by 1.25.
            dispwidth(dispcount) = dispwidth(dispcount) * docwidth / totalwidth
        Next
        tabfntheight = dispgrid.ColumnHeadersDefaultCellStyle.Font.Size
        ' The header font size is scaled by the same factor, so the table text shrinks or grows
        ' with its columns.
        tabfntheight = tabfntheight * docwidth / totalwidth

        ' 印字するフォントを決める
        TabFt = New Font("Meiryo UI", tabfntheight)
        ' Headings use a fixed 12-point font. Its height also decides when the page is full.
        Ft = New Font("Meiryo UI", 12)
        sf = New StringFormat()
        ' NoWrap keeps each cell on one line inside its rectangle.
        sf.FormatFlags = StringFormatFlags.NoWrap

        ' 印刷行設定
        ppntop = topmrg
        ' Nodes are consumed until the list ends or the page is full. PProcP carries the position
        ' to the next call.
        Do While PProcP <= PProcn.Count
            ppnode = PProcn(PProcP)
            Select Case Strings.Left(ppnode, 1)

                ' Header names come from whichever grid dispgrid last pointed to, so all menu
                ' grids are assumed to share their column names. The first two columns are centred
                ' and the rest right-aligned.
                Case Is = "F" ' データグリッドビュー列幅設定、印刷
                    pprectf.X = leftmrg
                    pprectf.Y = ppntop
                    For dispcount = 0 To dispgrid.ColumnCount - 1
                        If dispcount = 0 Or dispcount = 1 Then
                            sf.Alignment = StringAlignment.Center
                        Else
                            sf.Alignment = StringAlignment.Far
                        End If
                        pprectf.Width = dispwidth(dispcount)
                        e.Graphics.DrawString(dispgrid.Columns(dispcount).Name, TabFt, Brushes.Black, pprectf, sf)
                        pprectf.X = pprectf.X + pprectf.Width
                    Next
                    ppntop += TabFt.Height + SEPARATOR
                    GoTo lnext

                Case Is = "G" ' 群別見出し設定（食品名）
                    ' The group number sits between "G" and the dash. For example, "G4-N" gives 4
                    ' and prints "5: " followed by the fifth list name.
                    If Strings.Right(ppnode, 1) = "N" Then
                        groupnum = Mid(ppnode, 2, InStr(ppnode, "-") - 2)
                        e.Graphics.DrawString(CStr(groupnum + 1) & ": " & indexfrm.IndexListBox.Items.Item(groupnum),
                                              Ft, Brushes.Black, leftmrg, ppntop)
                        ppntop += (Ft.Height + SEPARATOR)
                    ElseIf Strings.Right(ppnode, 1) = "D" Then
                        ' 群別集計行の印刷
                        groupnum = Mid(ppnode, 2, InStr(ppnode, "-") - 2)
                        ' Subtotal row: the first column is left empty, the label goes in the
                        ' second, and the values come from TotaldGrid row groupnum + 1. Columns 2
                        ' and up map one-to-one because the group view dropped the checkbox
                        ' column.
                        pprectf.X = leftmrg
                        pprectf.Y = ppntop
                        pprectf.X = pprectf.X + dispwidth(0)
                        sf.Alignment = StringAlignment.Near
                        pprectf.Width = dispwidth(1)
                        e.Graphics.DrawString("【小計】", TabFt, Brushes.Black, pprectf, sf)
                        pprectf.X = pprectf.X + dispwidth(1)
                        For dispcount = 2 To dispgrid.ColumnCount - 1
                            sf.Alignment = StringAlignment.Far
                            pprectf.Width = dispwidth(dispcount)
                            e.Graphics.DrawString(TotaldGrid(dispcount, groupnum + 1).Value, TabFt, Brushes.Black, pprectf, sf)
                            pprectf.X = pprectf.X + pprectf.Width
                        Next
                        ppntop += (TabFt.Height + SEPARATOR)
                    Else

                        ' データグリッドビューの印刷
                        n_row = CInt(Mid(ppnode, 2, InStr(ppnode, "-") - 2))
                        ' An ingredient node such as "G2-7" means tab 2, grid row 7; the number
                        ' after the dash becomes the row.
                        ingcount = CInt(Strings.Right(ppnode, Len(ppnode) - InStr(ppnode, "-")))
                        dispgrid = disptab.TabPages(n_row).Controls(0) ' 印刷行データグリッドビューコントロール取得
                        pprectf.X = leftmrg
                        pprectf.Y = ppntop
                        For dispcount = 0 To dispgrid.ColumnCount - 1
                            If dispcount = 0 Or dispcount = 1 Then
                                sf.Alignment = StringAlignment.Near
                            Else
                                sf.Alignment = StringAlignment.Far
                            End If
                            pprectf.Width = dispwidth(dispcount)
                            e.Graphics.DrawString(dispgrid(dispcount, ingcount).Value, TabFt, Brushes.Black, pprectf, sf)
                            pprectf.X = pprectf.X + pprectf.Width
                        Next
                        ppntop += (TabFt.Height + SEPARATOR)
                    End If
                    GoTo lnext

                Case Is = "L"
                    ' The rule spans the printable width and uses only the separator height.
                    e.Graphics.DrawLine(Pens.Black, leftmrg, CInt(ppntop), docwidth + leftmrg, CInt(ppntop))
                    ppntop += SEPARATOR
                    GoTo lnext

                Case Is = "M" ' 献立見出し・データ行の印字
                    ' For example, "M1-N" prints tab 1's title, "M1-0" that grid's sum row, and
                    ' "M1-5" its row 5.
                    n_row = Mid(ppnode, 2, InStr(ppnode, "-") - 2)
                    If Strings.Right(ppnode, 1) = "N" Then
                        e.Graphics.DrawString(disptab.TabPages(n_row).Text, Ft, Brushes.Black, leftmrg, ppntop)
                        ppntop += (Ft.Height + SEPARATOR)
                        GoTo lnext
                    Else 'データグリッドビューの印刷
                        dispgrid = disptab.TabPages(n_row).Controls(0)
                        ingcount = CInt(Strings.Right(ppnode, Len(ppnode) - InStr(ppnode, "-")))
                        pprectf.X = leftmrg
                        pprectf.Y = ppntop
                        For dispcount = 0 To dispgrid.ColumnCount - 1
                            If dispcount = 0 Or dispcount = 1 Then
                                sf.Alignment = StringAlignment.Near
                            Else
                                sf.Alignment = StringAlignment.Far
                            End If
                            pprectf.Width = dispwidth(dispcount)
                            e.Graphics.DrawString(dispgrid(dispcount, ingcount).Value, TabFt, Brushes.Black, pprectf, sf)
                            pprectf.X = pprectf.X + pprectf.Width
                        Next
                        ppntop += (TabFt.Height + SEPARATOR)
                        GoTo lnext
                    End If

                Case Is = "S"
                    ' A blank step is one table line high, with no separator added.
                    ppntop += (TabFt.Height)
                    GoTo lnext

                Case Is = "T"
                    ' 総計行表示
                    pprectf.X = leftmrg
                    pprectf.Y = ppntop
                    ingcount = 0
                    If dispState = True Then
                        ' TotaldGrid column n_cell prints in page column 0. In the general view
                        ' the checkbox column is skipped, so TotaldGrid column c uses width
                        ' dispwidth(c - 1); in the group view they match one-to-one. ingcount is
                        ' reused here as the page column.
                        n_cell = 1
                    Else
                        n_cell = 0
                    End If
                    For dispcount = n_cell To TotaldGrid.ColumnCount - 1
                        ' 表示列の幅
                        If ingcount = 0 Or ingcount = 1 Then
                            sf.Alignment = StringAlignment.Center
                        Else
                            sf.Alignment = StringAlignment.Far
                        End If
                        pprectf.Width = dispwidth(ingcount)
                        e.Graphics.DrawString(TotaldGrid(dispcount, 0).Value, TabFt, Brushes.Black, pprectf, sf)
                        pprectf.X = pprectf.X + pprectf.Width
                        ingcount = ingcount + 1
                    Next
                    ppntop += (TabFt.Height + SEPARATOR)
            End Select

' Every case reaches this point. The cursor moves past the drawn node before the page check, so
' the next page starts at the following node.
lnext:
            PProcP += 1
            ' ページ終了
            If ppntop + Ft.Height >= topmrg + docheight Then
                ' If one more heading-sized line would reach the bottom margin, the page ends here
                ' and another page is requested.
                e.HasMorePages = True
                Exit Sub
            End If
        Loop

        ' 全ノードの印字終了
        e.HasMorePages = False
        ' The cursor is rewound after the last node, so a print after a preview starts again from
        ' the first node.
        PProcP = 1
        WaitingMsgfrm.Dispose()

    End Sub

    ' 印刷ファイル作成時のコレクション作成
    Private Sub CollectionSet()
        ' Rebuilds PProcn for the general view only; in the group view the list made by the group
        ' command is kept.
        Dim disptab As New TabControl
        Dim dispgrid As New DataGridView

        GetTabGrid(mainfrm.ActiveMdiChild, disptab, dispgrid)

        ' For each ticked menu the sequence is title, rule, column headers, rule, one node per
        ' grid row, rule, sum row, rule and a blank step.
        If dispState = True Then
            PProcn.Clear()

            ' 行毎にページを設定
            For tabcount As Integer = 1 To TotaldGrid.RowCount - 1
                ' TotaldGrid row n stands for tab n - 1, and only rows whose menuflag is set add
                ' nodes.
                If menuflag(tabcount - 1) Then
                    ' 見出し印字 タブ名
                    PProcn.Add("M" + CStr(tabcount - 1) + "-N")
                    PProcn.Add("L")

                    ' 列見出し印字 カラム名
                    PProcn.Add("F")
                    PProcn.Add("L")

                    ' データグリッドビューの印字
                    dispgrid = disptab.TabPages(tabcount - 1).Controls(0)

                    ' 食材行の印字
                    For ingcount As Integer = 1 To dispgrid.RowCount - 2
                        ' Rows 1 to RowCount - 2 each give exactly one node, with blank-ID rows
                        ' becoming S, so blank lines keep their place. The Excel sum formula
                        ' counts on this one-node-per-row rule.
                        If dispgrid(0, ingcount).Value <> "" Then
                            PProcn.Add("M" + CStr(tabcount - 1) + "-" + CStr(ingcount))
                        Else
                            PProcn.Add("S")
                        End If
                    Next

                    ' 集計行印字
                    PProcn.Add("L")
                    ' Row 0 of the grid is written as this menu's sum row.
                    PProcn.Add("M" + CStr(tabcount - 1) + "-0")
                    PProcn.Add("L")
                    PProcn.Add("S")
                End If
            Next
            ' The list closes with rule, total and rule, the same ending as the group view.
            PProcn.Add("L")
            PProcn.Add("T")
            PProcn.Add("L")
        End If

    End Sub

    ' [ファイル] - [Excelファイル作成]
    Private Sub PrintMenuFileExcel_Click(sender As Object, e As EventArgs) Handles PrintMenuFileExcel.Click
        ' Walks PProcn and writes one sheet row per node, except rules. Ingredient component cells
        ' become formulas on the amount column, and subtotals and the total become SUM and
        ' addition formulas, so Excel recalculates them if amounts change. Any runtime error jumps
        ' to the handler at the end.
        Dim disptab As New TabControl           ' 図表有りのタブコントロール
        Dim dispgrid As New DataGridView        ' 図表データグリッドビュー
        Dim linecount As Long                   ' エクセル出力行数
        Dim fmt As String                       ' 書式文字列
        Dim sumtext As String                   ' エクセル総和数式設定用文字列
        Dim node As String                      ' 出力するノード
        Dim gname As Integer                    ' 食品群番号
        Dim tabindex As Integer                 ' タブ番号
        Dim fpdata As FoodProperty              ' 食品群別集計用食品構造体変数
        Dim xls As New Microsoft.Office.Interop.Excel.Application
        Dim xlsAppSheet As Microsoft.Office.Interop.Excel.Worksheet
        Dim FD As New SaveFileDialog

        ' 例外処理開始行宣言
        On Error GoTo EXPEXCELERR

        ' 出力ノードの取得
        CollectionSet()

        ' SaveFileDialogクラスのインスタンスを作成
        FD.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        ' The default file name replaces the last four characters of the window Tag, its dot and a
        ' three-letter extension, with ".xlsx".
        FD.Filter = "Excel ブック (*.xlsx)|*.xlsx"
        FD.OverwritePrompt = False
        If mainfrm.ActiveMdiChild.Tag = "" Then
            FD.FileName = "new_menu.xlsx"
        Else
            FD.FileName =
                Strings.Left(mainfrm.ActiveMdiChild.Tag, Len(mainfrm.ActiveMdiChild.Tag) - 4) & ".xlsx"
        End If

        ' ダイアログを表示する
        If FD.ShowDialog(Me) = DialogResult.OK Then

            ' 待機メッセージ表示
            WaitingMsgfrm.TopMost = True
            WaitingMsgfrm.Show()

            ' ファイルへの出力処理
            GetTabGrid(mainfrm.ActiveMdiChild, disptab, dispgrid)

            ' Excel runs hidden. The new workbook's active sheet is the only one written.
            xls.Visible = False
            xls.Workbooks.Add()
            xls.SheetsInNewWorkbook = 1
            xlsAppSheet = xls.ActiveWorkbook.ActiveSheet

            ' A列のセルの表示書式を設定する
            xlsAppSheet.Columns(1).NumberFormatLocal = "00000"
            ' Column A shows IDs as five digits, so 1234 displays as 01234.
            xlsAppSheet.Columns(1).HorizontalAlignment =
                Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignLeft

            ' 数値データ行の表示書式を設定する
            For dispcount As Integer = 2 To dispgrid.ColumnCount - 1
                ' Sheet column k + 1 shows grid column k. Its format gets as many decimals as the
                ' component's Float, so Float 2 gives "#,##0.00" and Float 0 gives "#,##0".
                fmt = "#,##0"
                If CompPP(dispgrid.Columns(dispcount).Tag).Float > 0 Then
                    fmt = fmt + "." + StrDup(CompPP(dispgrid.Columns(dispcount).Tag).Float, "0")
                End If
                xlsAppSheet.Columns(dispcount + 1).NumberFormatLocal = fmt
            Next

            ' 書式処理
            linecount = 1
            sumtext = "= "
            For nodeindex As Integer = 1 To PProcn.Count
                node = PProcn(nodeindex)
                Select Case Strings.Left(node, 1)
                    ' F fills two sheet rows, header names and then CompPP units, which is why
                    ' linecount is advanced once extra.
                    Case Is = "F"   ' カラム見出し
                        ' 図表タブコントロール、データグリッドビューオブジェクト入れ換え
                        GetTabGrid(mainfrm.ActiveMdiChild, disptab, dispgrid)
                        xlsAppSheet.Rows(linecount).HorizontalAlignment =
                            Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
                        xlsAppSheet.Rows(linecount + 1).HorizontalAlignment =
                            Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
                        For dispcount As Integer = 0 To dispgrid.ColumnCount - 1
                            xlsAppSheet.Cells(linecount, dispcount + 1).Value = dispgrid.Columns(dispcount).HeaderText
                            xlsAppSheet.Cells(linecount + 1, dispcount + 1).Value = CompPP(dispgrid.Columns(dispcount).Tag).Unit
                        Next
                        linecount = linecount + 1
                    Case Is = "G"  ' 食品群別
                        If Strings.Right(node, 1) = "N" Then ' 食品群の名称設定
                            ' Group heading: 1-based number, list name and fill colour 37 across
                            ' the used columns.
                            gname = CInt(Mid(node, 2, InStr(node, "-") - 2))
                            xlsAppSheet.Cells(linecount, 1).Value = gname + 1
                            xlsAppSheet.Cells(linecount, 1).NumberFormatLocal = "0"
                            xlsAppSheet.Cells(linecount, 2).Value = indexfrm.IndexListBox.Items.Item(gname)
                            xlsAppSheet.Range(xlsAppSheet.Cells(linecount, 1), xlsAppSheet.Cells(linecount, dispgrid.ColumnCount)).Interior.ColorIndex = 37
                        ElseIf Strings.Right(node, 1) = "D" Then ' 食品群別集計行設定
                            fmt = ""
                            ' The subtotal sums the group's own rows, which sit directly above
                            ' because rule nodes take no sheet row.
                            gname = CInt(Mid(node, 2, InStr(node, "-") - 2))
                            xlsAppSheet.Cells(linecount, 2).HorizontalAlignment =
                                Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
                            xlsAppSheet.Cells(linecount, 2).Value = "(小計)"
                            For dispcount As Integer = 2 To dispgrid.ColumnCount - 1
                                If PProcg(gname).Count <> 0 Then
                                    ' For example, a group of 3 ingredients gives
                                    ' "=sum(R[-3]C:R[-1]C)" in every column from the third on. An
                                    ' empty group gets 0.
                                    fmt = "=sum(R[-" + CStr(PProcg(gname).Count) + "]C:R[-1]C)"
                                    xlsAppSheet.Cells(linecount, dispcount + 1).FormulaR1C1 = fmt
                                Else
                                    xlsAppSheet.Cells(linecount, dispcount + 1).value = 0
                                End If
                            Next
                            ' The relative address of this row's third column, such as C12, is
                            ' added to the total formula.
                            sumtext = sumtext & "+" & xlsAppSheet.Cells(linecount, 3).Address(RowAbsolute:=False, ColumnAbsolute:=False)
                            xlsAppSheet.Range(xlsAppSheet.Cells(linecount, 1), xlsAppSheet.Cells(linecount, dispgrid.ColumnCount)).Interior.ColorIndex = 40
                        Else
                            ' データグリッドビューの設定
                            ' 行データ読込み
                            tabindex = CInt(Mid(node, 2, InStr(node, "-") - 2))
                            ' Tab index and grid row of the ingredient; gname is reused here as
                            ' the row.
                            gname = CInt(Strings.Right(node, Len(node) - InStr(node, "-")))
                            dispgrid = disptab.TabPages(tabindex).Controls(0) ' 印刷行データグリッドビューコントロール取得
                            ' 食品成分設定
                            ' キー値読込み
                            OneFoodGet(IDtoNum(dispgrid(0, gname).Value), fpdata)
                            ' The food record is fetched by ID. The first three grid columns (ID,
                            ' name, amount) are copied as plain values.
                            For dispcount As Integer = 0 To 2
                                xlsAppSheet.Cells(linecount, dispcount + 1).Value = dispgrid(dispcount, gname).Value
                            Next
                            For dispcount As Integer = 3 To dispgrid.ColumnCount - 1
                                ' Comp is indexed by the column Tag minus 3, and -1 leaves the
                                ' cell empty.
                                If fpdata.Comp(dispgrid.Columns(dispcount).Tag - 3) = -1 Then
                                    fmt = ""
                                Else
                                    ' The offset always points back at sheet column 3, which holds
                                    ' the amount: column 4 uses RC[-1] and column 6 uses RC[-3].
                                    ' Amount 150 with value 2 gives "=RC[-1]*2/100", which is 3.
                                    fmt = "=RC[-" + CStr(dispcount - 2) + "]*" + CStr(fpdata.Comp(dispgrid.Columns(dispcount).Tag - 3)) + "/100"
                                End If
                                xlsAppSheet.Cells(linecount, dispcount + 1).FormulaR1C1 = fmt
                            Next
                        End If
                    Case Is = "M"  ' データグリッドビュー設定
                        ' The tab index sits between "M" and the dash.
                        tabindex = CInt(Mid(node, 2, InStr(node, "-") - 2))
                        If Strings.Right(node, 1) = "N" Then ' タブ名の設定
                            xlsAppSheet.Cells(linecount, 1).Value = disptab.TabPages(tabindex).Text
                            xlsAppSheet.Range(xlsAppSheet.Cells(linecount, 1), xlsAppSheet.Cells(linecount, dispgrid.ColumnCount)).Interior.ColorIndex = 37
                        Else
                            fmt = ""
                            ' データグリッドビューの設定
                            ' 行データ読込み
                            dispgrid = disptab.TabPages(tabindex).Controls(0)
                            gname = CInt(Strings.Right(node, Len(node) - InStr(node, "-")))
                            ' Row 0 is the menu's sum row. Any other number is an ingredient row,
                            ' handled like the group one.
                            If gname = 0 Then
                                ' 集計行処理
                                xlsAppSheet.Cells(linecount, 2).HorizontalAlignment =
                                     Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
                                xlsAppSheet.Cells(linecount, 2).Value = "(小計)"
                                For dispcount As Integer = 2 To dispgrid.ColumnCount - 1
                                    If dispgrid.RowCount > 2 Then
                                        ' CollectionSet wrote RowCount - 2 nodes for the grid
                                        ' rows, blanks included, and rule nodes take no row, so
                                        ' they fill exactly the rows above. For example, RowCount
                                        ' 7 sums R[-5] to R[-1]. A grid with no data rows gets 0.
                                        fmt = "=sum(R[-" + CStr(dispgrid.RowCount - 2) + "]C:R[-1]C)"
                                        xlsAppSheet.Cells(linecount, dispcount + 1).FormulaR1C1 = fmt
                                    Else
                                        xlsAppSheet.Cells(linecount, dispcount + 1).value = 0
                                    End If
                                Next
                                ' Each menu subtotal is added to the total the same way as a group
                                ' subtotal.
                                sumtext = sumtext & "+" & xlsAppSheet.Cells(linecount, 3).Address(RowAbsolute:=False, ColumnAbsolute:=False)
                                xlsAppSheet.Range(xlsAppSheet.Cells(linecount, 1), xlsAppSheet.Cells(linecount, dispgrid.ColumnCount)).Interior.ColorIndex = 40
                            Else
                                ' 食品成分設定
                                ' キー値読込み
                                OneFoodGet(IDtoNum(dispgrid(0, gname).Value), fpdata)
                                For dispcount As Integer = 0 To 2
                                    xlsAppSheet.Cells(linecount, dispcount + 1).Value = dispgrid(dispcount, gname).Value
                                Next
                                For dispcount As Integer = 3 To dispgrid.ColumnCount - 1
                                    If fpdata.Comp(dispgrid.Columns(dispcount).Tag - 3) = -1 Then
                                        fmt = ""
                                    Else
                                        fmt = "=RC[-" + CStr(dispcount - 2) + "]*" + CStr(fpdata.Comp(dispgrid.Columns(dispcount).Tag - 3)) + "/100"
                                    End If
                                    xlsAppSheet.Cells(linecount, dispcount + 1).FormulaR1C1 = fmt
                                Next
                            End If
                        End If
                    ' S writes nothing, but the shared increment still leaves an empty sheet row.
                    Case Is = "S"   ' 行スキップ
                        ' 処理なし
                    Case Is = "T"   ' 総計行表示
                        xlsAppSheet.Cells(linecount, 2).HorizontalAlignment =
                            Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
                        xlsAppSheet.Cells(linecount, 2).Value = "《総計》"
                        ' sumtext looks like "= +C8+C20". Pasting only formulas across the row
                        ' lets the relative references move to D8+D20 and so on for each column.
                        xlsAppSheet.Cells(linecount, 3).Value = sumtext
                        xlsAppSheet.Cells(linecount, 3).copy()
                        xlsAppSheet.Range(xlsAppSheet.Cells(linecount, 4), xlsAppSheet.Cells(linecount, dispgrid.ColumnCount)).PasteSpecial(
                             Microsoft.Office.Interop.Excel.XlPasteType.xlPasteFormulas,
                             Microsoft.Office.Interop.Excel.XlPasteSpecialOperation.xlPasteSpecialOperationNone)
                        xlsAppSheet.Range(xlsAppSheet.Cells(linecount, 1), xlsAppSheet.Cells(linecount, dispgrid.ColumnCount)).Interior.ColorIndex = 15
                    Case Is = "L"   ' 罫線は行を使わない
                        ' Cancels the increment below, so rules take no sheet row.
                        linecount = linecount - 1
                End Select

                ' 行カウンタプラス
                linecount = linecount + 1
            Next

            ' 行高さ・幅調整
            xlsAppSheet.Cells.Select()
            ' The whole sheet gets one font, widths fit the contents, and column A is then set to
            ' width 8.
            xlsAppSheet.Cells.Font.Name = "Meiryo UI"
            xlsAppSheet.Cells(1, 1).Select()
            xlsAppSheet.Columns.AutoFit()
            xlsAppSheet.Columns(1).ColumnWidth = 8

            ' 保存処理
            xls.ActiveWorkbook.SaveAs(FD.FileName)
            ' The workbook is saved to the chosen path, closed, Excel quits, and the references
            ' are dropped.
            xls.Workbooks.Close()

            ' 終了処理
            xls.Quit()
            xlsAppSheet = Nothing
            xls = Nothing
            WaitingMsgfrm.Dispose()
            MsgBox("Excelファイルに保存しました。", MsgBoxStyle.Information, "APPRON Ver.6.0")
        Else
            ' A cancelled dialog still ends the Excel instance that was started.
            xls.Quit()
        End If

        ' ダイアログ破棄
        FD.Dispose()
        Exit Sub

        ' 例外処理
EXPEXCELERR:
        ' Reached from any runtime error after the On Error statement.
        MsgBox("Excelファイルの出力に失敗しました。", MsgBoxStyle.Exclamation, "APPRON Ver.6.0")
        ' ダイアログ破棄
        FD.Dispose()
        ' The unsaved workbook is dropped without Excel asking, and Excel ends.
        xls.DisplayAlerts = False
        ' Excel quits without asking about the unsaved book.
        xls.Quit()
        xlsAppSheet = Nothing
        xls = Nothing
        WaitingMsgfrm.Dispose()
    End Sub

    ' [ファイル] - [CSVファイル作成]
    Private Sub PrintMenuFileCSV_Click(sender As Object, e As EventArgs) Handles PrintMenuFileCSV.Click
        ' Writes one text line per PProcn node in the system's default encoding, using the same
        ' node meanings as PrintPage.
        Dim disptab As New TabControl
        Dim dispgrid As New DataGridView
        Dim nodeindex As Integer
        Dim ingcount As Integer
        Dim line As String
        Dim node As String
        Dim n_row As Integer
        Dim n_cell As Integer
        Dim objWriter As System.IO.StreamWriter
        Dim FD As New SaveFileDialog

        ' 例外時の処理開始行宣言
        On Error GoTo EXPCSVERR

        ' 出力するノードの取得
        CollectionSet()
        ' The node cursor is local here and does not touch PProcP.
        nodeindex = 1

        ' SaveFileDialogクラスのインスタンスを作成
        FD.InitialDirectory =
            My.Computer.FileSystem.SpecialDirectories.MyDocuments
        FD.Filter = "献立ファイル (*.csv)|*.csv|すべてのファイル (*.*)|*.*"
        ' Asks before replacing a file; the writer then overwrites rather than appends.
        FD.OverwritePrompt = True
        If mainfrm.ActiveMdiChild.Tag = "" Then
            FD.FileName = "new_menu.csv"
        Else
            FD.FileName =
                Strings.Left(mainfrm.ActiveMdiChild.Tag, Len(mainfrm.ActiveMdiChild.Tag) - 4) & ".csv"
        End If

        ' ダイアログを表示する
        If FD.ShowDialog(Me) = DialogResult.OK Then

            ' 待機メッセージ表示
            WaitingMsgfrm.TopMost = True
            WaitingMsgfrm.Show()

            ' ファイルへの出力処理
            GetTabGrid(mainfrm.ActiveMdiChild, disptab, dispgrid)
            objWriter = My.Computer.FileSystem.OpenTextFileWriter(FD.FileName, False, System.Text.Encoding.Default)
            Do While nodeindex <= PProcn.Count
                node = PProcn(nodeindex)
                ' 文字列の初期化
                line = ""
                ' Every node writes one line. "L" falls to Case Else and becomes an empty line.
                ' Each field is followed by a comma, and values lose their thousands separators.
                Select Case Strings.Left(node, 1)
                    Case Is = "F"                                    ' カラム見出し
                        For dispcount As Integer = 0 To dispgrid.ColumnCount - 1
                            line = line + dispgrid.Columns(dispcount).Name + ","
                        Next

                    Case Is = "G"                                        ' 食品群表示
                        If Strings.Right(node, 1) = "N" Then
                            ingcount = CInt(Mid(node, 2, InStr(node, "-") - 2))
                            ' Group heading line such as "3: name", with no trailing comma.
                            line = CStr(ingcount + 1) & ": " & indexfrm.IndexListBox.Items.Item(ingcount)
                        ElseIf Strings.Right(node, 1) = "D" Then
                            ingcount = CInt(Mid(node, 2, InStr(node, "-") - 2))
                            ' Subtotal line: empty first field, label, then the group's TotaldGrid
                            ' row from column 2 on.
                            line = ",小計,"
                            For dispcount As Integer = 2 To dispgrid.ColumnCount - 1
                                line = line & Replace(TotaldGrid(dispcount, ingcount + 1).Value, ",", "") & ","
                            Next
                        Else
                            ' Ingredient node: tab before the dash, grid row after it.
                            n_row = CInt(Mid(node, 2, InStr(node, "-") - 2))
                            ingcount = CInt(Strings.Right(node, Len(node) - InStr(node, "-")))
                            dispgrid = disptab.TabPages(n_row).Controls(0)
                            For dispcount As Integer = 0 To dispgrid.ColumnCount - 1
                                line = line & Replace(dispgrid(dispcount, ingcount).Value, ",", "") & ","
                            Next
                        End If

                    Case Is = "M"                                    ' タブコントロールから見出し部
                        ' N gives the tab title alone. Any other number writes that grid row, with
                        ' row 0 being the menu's sums.
                        n_row = CInt(Mid(node, 2, InStr(node, "-") - 2))
                        If Strings.Right(node, 1) = "N" Then
                            line = disptab.TabPages(n_row).Text
                        Else
                            dispgrid = disptab.TabPages(n_row).Controls(0)
                            ingcount = CInt(Strings.Right(node, Len(node) - InStr(node, "-")))
                            For dispcount As Integer = 0 To dispgrid.ColumnCount - 1
                                line = line & Replace(dispgrid(dispcount, ingcount).Value, ",", "") & ","
                            Next
                        End If

                    Case Is = "S"                                   ' 空行印刷
                        line = ""

                    Case Is = "T"                               ' 総計行印刷
                        ' As in PrintPage, the general view skips the checkbox column of the total
                        ' row.
                        If dispState = True Then
                            n_cell = 1
                        Else
                            n_cell = 0
                        End If
                        For dispcount As Integer = n_cell To TotaldGrid.ColumnCount - 1
                            line = line & Replace(TotaldGrid(dispcount, 0).Value, ",", "") & ","
                        Next

                    Case Else                                   ' その他
                        line = ""
                End Select

                ' 書き込み
                objWriter.WriteLine(line)
                nodeindex += 1
            Loop

            ' 終了処理
            objWriter.Close()
            ' The writer is closed before the confirmation message.
            WaitingMsgfrm.Dispose()
            MsgBox("CSVファイルに保存しました。", MsgBoxStyle.Information, "APPRON Ver.6.0")
        End If
        FD.Dispose()
        Exit Sub

        ' 例外時、警告出力処理
EXPCSVERR:
        MsgBox("CSVファイルの出力に失敗しました。", MsgBoxStyle.Exclamation, "APPRON Ver.6.0")
        ' The writer is closed only if it was opened before the failure.
        If objWriter IsNot Nothing Then objWriter.Close()
        FD.Dispose()
        WaitingMsgfrm.Dispose()
    End Sub

    ' [ファイル] - [QRコード作成]
    Private Sub PrintMenuFileQR_Click(sender As Object, e As EventArgs) Handles PrintMenuFileQR.Click
        ' Builds a QR payload and saves it as a JPEG. The payload is the first field of every line
        ' of QR.txt, each followed by CRLF, then "V60/" and the title, then fifteen "/"-separated
        ' totals over the ticked menus. The command is reachable only in the general view.
        Dim keylist As String
        Dim titlename As String
        Dim line As String
        Dim weight As Double
        Dim qrArrayData() As String
        Dim ingcount As Integer
        Dim itemcount As Integer
        Dim dispcount As Integer
        ' Fifteen Comp indexes. Position i feeds groupdata(i) and the i-th value in the payload,
        ' so the order fixes the payload layout.
        Dim comparray() As Integer = {1, 4, 6, 11, 12, 16, 52, 36, 43, 44, 48, 51, 19, 20, 23}
        Dim groupdata(14) As Double
        Dim disptab As New TabControl
        Dim dispgrid As New DataGridView
        Dim fpdata As FoodProperty      ' 引出し食品データ用構造体
        Dim FD As New SaveFileDialog
        Dim QRF As New DotNetBarcode

        ' 例外処理開始行宣言
        On Error GoTo EXPQRERR

        ' QRフォーマット設定
        With QRF
            ' QR settings: binary text, 15% error correction and an automatically chosen version.
            .Type = DotNetBarcode.Types.QRCode
            .QRSetTextType = DotNetBarcode.QRTextTypes.AnyBinary
            .QRSetECCRate = DotNetBarcode.QRECCRates.ECC15
            .QRSetVersion = DotNetBarcode.QRVersions.Automatic
        End With

        ' 食品キーリスト読込み
        keylist = FoodDataDir + "QR.txt"
        ' QR.txt in FoodDataDir is read as comma-separated text, and only the first field of each
        ' line is kept.
        Dim txtQRList As String = ""
        Using objQRList As New Microsoft.VisualBasic.FileIO.TextFieldParser(
                    keylist, System.Text.Encoding.Default)
            With objQRList
                .TextFieldType = FileIO.FieldType.Delimited
                .SetDelimiters(",")
                ' Each kept field ends with CRLF, so every entry sits on its own line at the head
                ' of the payload.
                Do While Not .EndOfData
                    qrArrayData = .ReadFields
                    txtQRList += qrArrayData(0)
                    txtQRList += vbCrLf
                Loop
            End With
        End Using

        ' SaveFileDialogクラスのインスタンスを作成
        FD.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        FD.Filter = "JPEG ファイル (*.jpg)|*.jpg"
        FD.OverwritePrompt = True
        ' The title is the default name or the chosen file name without its extension.
        If mainfrm.ActiveMdiChild.Tag = "" Then
            FD.FileName = "new_menu.jpg"
            titlename = "new_menu"
        Else
            FD.FileName =
                Strings.Left(mainfrm.ActiveMdiChild.Tag, Len(mainfrm.ActiveMdiChild.Tag) - 4) & ".jpg"
            ' The title follows the suggested name derived from the Tag, not a name the user types
            ' later in the dialog.
            titlename = System.IO.Path.GetFileNameWithoutExtension(FD.FileName)
        End If

        ' ダイアログを表示する
        If FD.ShowDialog(Me) = DialogResult.OK Then

            ' 待機メッセージ表示
            WaitingMsgfrm.TopMost = True
            WaitingMsgfrm.Show()

            ' 集計用配列初期化
            For itemcount = 0 To 14
                ' The fifteen totals restart at zero on every export.
                groupdata(itemcount) = 0
            Next

            ' 集計処理
            ' 計算対象の献立の成分合計
            GetTabGrid(mainfrm.ActiveMdiChild, disptab, dispgrid)
            ' The payload begins with the key list, then "V60/" and the title.
            line = txtQRList
            line = line + "V60/"
            ' Titles longer than 12 characters are cut, so a 15-character title keeps its first
            ' 12.
            If Len(titlename) > 12 Then
                line = line + Strings.Left(titlename, 12)
            Else
                line = line + titlename
            End If
            ' 各成分読込み
            For ingcount = 0 To disptab.TabCount - 1
                ' ingcount is the tab index and itemcount the grid row. Rows 1 to RowCount - 2 are
                ' read, as in CollectionSet, and only for ticked menus.
                If menuflag(ingcount) Then
                    dispgrid = disptab.TabPages(ingcount).Controls(0)
                    For itemcount = 1 To dispgrid.RowCount - 2
                        If dispgrid(0, itemcount).Value <> "" Then
                            ' 食品なら集計
                            weight = dispgrid(2, itemcount).Value
                            ' The food record for the row's ID supplies the per-100 values.
                            OneFoodGet(IDtoNum(dispgrid(0, itemcount).Value), fpdata)
                            For dispcount = 0 To 14
                                ' Column 2 holds the amount. Each value adds amount × Comp / 100,
                                ' so 150 and 2.0 add 3.0; a missing value (-1) adds nothing.
                                If fpdata.Comp(comparray(dispcount)) <> -1 Then groupdata(dispcount) += (fpdata.Comp(comparray(dispcount)) * weight / 100)
                            Next
                        End If
                    Next
                End If
            Next
            ' QRコードに成分記載
            For itemcount = 0 To 14
                ' The CompPP index is the Comp index plus 3, the same offset that column Tags
                ' carry, so each total takes its component's decimal places.
                line = line + "/" +
                        Format(groupdata(itemcount), VAL_FMT(CompPP(comparray(itemcount) + 3).Float))
            Next

            ' QRコード生成
            QRF.SaveFileType = DotNetBarcode.SaveFileTypes.JPG
            ' The payload is encoded and saved as a JPEG at the chosen path.
            QRF.QRSave(line, FD.FileName, 4)

            ' 終了処理
            MsgBox("QRコードをJPGファイルに保存しました。", MsgBoxStyle.Information, "APPRON Ver.6.0")
        End If
        ' Cleanup runs whether or not the dialog was confirmed.
        FD.Dispose()
        WaitingMsgfrm.Dispose()
        Exit Sub

        ' 例外処理
EXPQRERR:
        ' Reached from any runtime error, including a missing or unreadable QR.txt.
        MsgBox("QRコードの出力に失敗しました。", MsgBoxStyle.Exclamation, "APPRON Ver.6.0")
        FD.Dispose()
        WaitingMsgfrm.Dispose()

    End Sub

    ' 行選択（計算の有無）
    Private Sub TotaldGrid_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles TotaldGrid.CellMouseClick
        ' Toggles a menu only in the general view, for clicks on the checkbox column below the
        ' total row. The row is read through CurrentRow, so the click must have made it current.
        If dispState = True Then
            If e.ColumnIndex = 0 And e.RowIndex > 0 Then
                ' チェック
                If TotaldGrid.CurrentRow.Cells(0).Value Then
                    TotaldGrid.CurrentRow.Cells(0).Value = False
                    TotaldGrid.CurrentRow.DefaultCellStyle.ForeColor = Color.LightGray
                    ' Unticked rows turn light grey. menuflag for tab row - 1 is updated so later
                    ' totals, prints and exports follow it.
                    menuflag(TotaldGrid.CurrentCell.RowIndex - 1) = False
                Else
                    TotaldGrid.CurrentRow.Cells(0).Value = True
                    TotaldGrid.CurrentRow.DefaultCellStyle.ForeColor = Color.Black
                    menuflag(TotaldGrid.CurrentCell.RowIndex - 1) = True
                End If

                ' トータルグリッド再集計
                Dim indexmax As Integer
                Dim comptotal() As Double               ' 成分用総計
                Dim compnullstate() As Boolean          ' 成分「なし」状況

                ' 成分数
                indexmax = TotaldGrid.ColumnCount - 4

                ' 変数配列サイズ確保
                ReDim comptotal(indexmax)
                ' The bound is ColumnCount - 4, which equals dispcolcount - 3 from Load, so the
                ' slots again match columns 3 onward.
                ReDim compnullstate(indexmax)
                For indexcount As Integer = 0 To indexmax
                    comptotal(indexcount) = 0
                    compnullstate(indexcount) = True
                Next

                ' 再集計
                For rowcount As Integer = 1 To TotaldGrid.RowCount - 1
                    For indexcount As Integer = 0 To indexmax ' 表示数値列数 LOOP
                        ' For example, with ticked menus of 500 and 300 the total is 800;
                        ' unticking the second gives 500, and unticking both clears the column.
                        If menuflag(rowcount - 1) And TotaldGrid((indexcount + 3), rowcount).Value <> "" Then
                            comptotal(indexcount) = comptotal(indexcount) + CDbl(TotaldGrid(indexcount + 3, rowcount).Value)
                            compnullstate(indexcount) = False
                        End If
                    Next
                Next

                ' 総計行データ設定
                For indexcount As Integer = 0 To indexmax
                    ' A column with no counted value is cleared, matching Load, and the rest are
                    ' formatted with the column Tag's decimal places.
                    If compnullstate(indexcount) = False Then
                        TotaldGrid((indexcount + 3), 0).Value = Format(comptotal(indexcount), VAL_FMT(CompPP(TotaldGrid.Columns(indexcount + 3).Tag).Float))
                    Else
                        TotaldGrid(indexcount + 3, 0).Value = ""
                    End If
                Next
            End If
        End If
    End Sub

End Class
End Namespace
