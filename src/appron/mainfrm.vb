' Main window of a menu-card program that holds several menu files, each in its own child window.
' On load it restores the window layout from the registry and fills the shared lookup tables from
' comma-separated data files in the data folder. It then opens a blank child window, or the file
' named on the command line. Menu and toolbar handlers then act on the active child, mostly on the
' grid of its selected tab. Each child's tab control uses Tag as a modified flag: edits set it to
' 1, and loading or saving sets it to 0.
Imports Microsoft.VisualBasic.FileIO
Imports System.Text

Namespace appron
Public Class mainfrm
    ''' <summary>
    ''' Order matters here: the data folder comes from the registry first, because every data file,
    ''' and the help file, is found by appending its name to that folder. Any run-time error
    ''' anywhere in this handler jumps to ErrEnd, which reports the error number and ends the
    ''' program.
    ''' </summary>
    Private Sub mainfrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error GoTo ErrEnd
        'ウィンドウのちらつき防止
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        'スタイル変更を通知
        UpdateStyles()
        ' The same i is reused as the write index of each loop below, which is why it is reset to
        ' 0 before each file is read.
        Dim i, j, k As Integer
        Dim FileName As String
        Dim CsvLine() As String
        With My.Computer.Registry
            '各データファイルのディレクトリーの取得
            FoodDataDir = .GetValue("HKEY_CURRENT_USER\software\APPRONV60", "AppDir", "")
            'mainウィンドウの状態(大きさ、位置)を取得
            Me.WindowState = .GetValue("HKEY_CURRENT_USER\software\APPRONV60", "main_s", FormWindowState.Normal)
            ' GetValue returns the given default when a value is missing, so on a first run the
            ' window opens at 37,29 with size 782x554. Bounds are applied only for the normal
            ' state, matching how they are saved on close.
            If Me.WindowState = FormWindowState.Normal Then
                Me.Location = New Point(.GetValue("HKEY_CURRENT_USER\software\APPRONV60", "main_x", 37), .GetValue("HKEY_CURRENT_USER\software\APPRONV60", "main_y", 29))
                Me.Width = .GetValue("HKEY_CURRENT_USER\software\APPRONV60", "main_w", 782)
                Me.Height = .GetValue("HKEY_CURRENT_USER\software\APPRONV60", "main_h", 554)
            End If
            '表示構成要素フラグをレジストリから取得
            tmp_dflag = .GetValue("HKEY_CURRENT_USER\software\APPRONV60", "dispflag", "11101001010000000001011100100000000000010000001110001011000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000")
            'ツールバー表示状態を取得
            ToolBarToolStripMenuItem.CheckState = .GetValue("HKEY_CURRENT_USER\software\APPRONV60", "ToolBar", CheckState.Checked)
            ' The toolbar follows the restored check state, so menu check and toolbar visibility
            ' always start in agreement.
            ToolStrip.Visible = (ToolBarToolStripMenuItem.CheckState = CheckState.Checked)
        End With
        '成分データの読み込み
        FileName = FoodDataDir & "struct.dat"
        'CSVファイルを詳しく解析する時はTextFieldParserオブジェクトを使う
        'TextFieldParserオブジェクトの作成
        i = 0
        ' Files are read with the system's default ANSI code page. Each target array must already
        ' have a slot for every line, otherwise the index error ends the program through ErrEnd.
        Using tfp As New TextFieldParser(FileName, System.Text.Encoding.Default)
            'フィールドが文字で区切られているとする
            tfp.TextFieldType = FieldType.Delimited
            'フィールドを区切る文字は,（カンマ）
            tfp.SetDelimiters(",")
            'データを読み込む
            While Not tfp.EndOfData
                '１行を読み込んでフィールドの配列を取得する
                CsvLine = tfp.ReadFields()
                ' struct.dat, one component per line: name, length, unit, and the Float value (all
                ' converted except the unit). Line n fills CompPP(n-1).
                CompPP(i).Name = CsvLine(0)
                CompPP(i).Length = CInt(CsvLine(1))
                CompPP(i).Unit = CsvLine(2)
                CompPP(i).Float = CInt(CsvLine(3))
                i += 1
            End While
        End Using
        '食材データＩＤ読み込み
        FileName = FoodDataDir & "id.dat"
        'TextFieldParserオブジェクトの作成
        i = 0
        Using tfp As New TextFieldParser(FileName, System.Text.Encoding.Default)
            'フィールドが文字で区切られているとする
            tfp.TextFieldType = FieldType.Delimited
            'フィールドを区切る文字は,（カンマ）
            tfp.SetDelimiters(",")
            'データを読み込む
            While Not tfp.EndOfData
                '１行を読み込んでフィールドの配列を取得する
                CsvLine = tfp.ReadFields()
                ' id.dat, one food per line: the ID string and its number.
                FoodID(i).ID = CsvLine(0)
                FoodID(i).Num = CInt(CsvLine(1))
                i += 1
            End While
        End Using
        '食品名データ読み込み
        ReDim FoodNames(GROUP_NUM)
        ' Reads the 18 files name1.dat to name18.dat (k=0 gives "name1.dat"), one per group.
        For k = 0 To GROUP_NUM
            FileName = FoodDataDir & "name" & CStr(k + 1) & ".dat"
            ' FoodNames is jagged: GROUP_NUM+1 groups, and group k gets EACH_GROUP_NUM(k)+1 slots.
            ' Only the first field of each line is kept.
            ReDim FoodNames(k)(EACH_GROUP_NUM(k))
            'TextFieldParserオブジェクトの作成
            i = 0
            Using tfp As New TextFieldParser(FileName, System.Text.Encoding.Default)
                'フィールドが文字で区切られているとする
                tfp.TextFieldType = FieldType.Delimited
                'フィールドを区切る文字は,（カンマ）
                tfp.SetDelimiters(",")
                'データを読み込む
                While Not tfp.EndOfData
                    '１行を読み込んでフィールドの配列を取得する
                    CsvLine = tfp.ReadFields()
                    FoodNames(k)(i) = CsvLine(0)
                    i += 1
                End While
            End Using
        Next
        '食品場ニックネームデータの読み込み
        FileName = FoodDataDir & "nicname.dat"
        'CSVファイルを詳しく解析する時はTextFieldParserオブジェクトを使う
        'TextFieldParserオブジェクトの作成
        i = 0
        Using tfp As New TextFieldParser(FileName, System.Text.Encoding.Default)
            'フィールドが文字で区切られているとする
            tfp.TextFieldType = FieldType.Delimited
            'フィールドを区切る文字は,（カンマ）
            tfp.SetDelimiters(",")
            'データを読み込む
            While Not tfp.EndOfData
                '１行を読み込んでフィールドの配列を取得する
                CsvLine = tfp.ReadFields()
                FoodNicname(i).NicName = CsvLine(0)
                FoodNicname(i).NicNum = CInt(CsvLine(1))
                ' A line is a nickname, a count N, and then N food numbers. For example
                ' "x,3,10,11,12" gives NicNum 3 and FoodNum = {10,11,12}. A count of 0 makes an
                ' empty array, and the loop then does nothing.
                ReDim FoodNicname(i).FoodNum(FoodNicname(i).NicNum - 1)
                For j = 0 To FoodNicname(i).NicNum - 1
                    FoodNicname(i).FoodNum(j) = CInt(CsvLine(j + 2))
                Next
                i += 1
            End While
        End Using
        FileName = FoodDataDir & "trans.dat"
        'CSVファイルを詳しく解析する時はTextFieldParserオブジェクトを使う
        'TextFieldParserオブジェクトの作成
        i = 0
        Using tfp As New TextFieldParser(FileName, System.Text.Encoding.Default)
            'フィールドが文字で区切られているとする
            tfp.TextFieldType = FieldType.Delimited
            'フィールドを区切る文字は,（カンマ）
            tfp.SetDelimiters(",")
            'データを読み込む
            While Not tfp.EndOfData
                '１行を読み込んでフィールドの配列を取得する
                CsvLine = tfp.ReadFields()
                ' trans.dat maps an old ID string to a new food number, one pair per line.
                IDTranslator(i).OldID = CsvLine(0)
                IDTranslator(i).NewNum = CInt(CsvLine(1))
                i += 1
            End While
        End Using

        'ヘルプファイルの場所を指定する 
        HelpPro.HelpNamespace = FoodDataDir & "APPRON.chm"

        ' Opens one blank menu window at start when the child-window counter is still zero.
        If m_ChildFormNumber = 0 Then
            ShowNewForm(sender, e)
        End If
        'オープンファイル情報取得
        If My.Application.CommandLineArgs.Count <> 0 Then
            ' The first command-line argument is treated as a menu file. On success the path
            ' becomes the window title and its Tag, so a later Save overwrites that file.
            If load_treat(My.Application.CommandLineArgs(0)) = True Then
                ActiveMdiChild.Text = My.Application.CommandLineArgs(0)
                ActiveMdiChild.Tag = My.Application.CommandLineArgs(0)
                Dim bGrid As New DataGridView
                Dim flagTab As New TabControl
                GetTabGrid(ActiveMdiChild, flagTab, bGrid)
                ' A freshly loaded file counts as unmodified.
                flagTab.Tag = 0
            End If
        End If
        Exit Sub
ErrEnd:
        MsgBox("重大なエラー発生(Error No.=" & CStr(Err.Number) & ")によりプログラムを終了します。" & Chr(13) & Chr(10) & "(プログラムの再インストールを奨励)", _
    MsgBoxStyle.ApplicationModal, "APPRON Ver.6.0")
        End
    End Sub

    ''' <summary>
    ''' The child's Tag holds its file path. Empty means it was never saved, which sends the first
    ''' Save to NewSave.
    ''' </summary>
    Private Sub ShowNewForm(sender As Object, e As EventArgs) Handles NewWindowToolStripMenuItem.Click, NewToolStripMenuItem.Click, NewToolStripButton.Click
        Dim i As Integer
        '新しいウインドウメニューを表示
        Dim ChildForm As New menufrm
        ChildForm.MdiParent = Me
        ' The number comes from the counter of open children. With none open the title is 無題1.amn.
        ChildForm.Text = "無題" & CStr(m_ChildFormNumber + 1) & ".amn"
        ChildForm.Tag = ""
        ChildForm.MenuTab.Tag = 0
        ChildForm.Show()
        '献立カードを5枚追加
        For i = 1 To CARD_NO
            ' Tab names continue from the current tab count in two digits. With no existing pages
            ' this gives 献立01, 献立02 and so on, up to CARD_NO new pages.
            ChildForm.MenuTab.TabPages.Add("献立" & Format(ChildForm.MenuTab.TabCount + 1, "00"))
        Next
    End Sub

    Private Sub OpenFile(sender As Object, e As EventArgs) Handles OpenToolStripMenuItem.Click, OpenToolStripButton.Click
        ' 開くファイルダイアログオープン.
        Dim ofd As New OpenFileDialog()
        ofd.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        ofd.Filter = "献立ファイル (*.amn)|*.amn|すべてのファイル (*.*)|*.*"
        ' Only OK proceeds. On a load failure the active window's title, Tag and flag are left as
        ' they were.
        If ofd.ShowDialog(Me) = DialogResult.OK Then
            Dim filename As String
            filename = ofd.FileName
            'データの読み込み
            If load_treat(filename) = True Then
                ActiveMdiChild.Text = filename
                ActiveMdiChild.Tag = filename
                Dim bGrid As New DataGridView
                Dim flagTab As New TabControl
                GetTabGrid(ActiveMdiChild, flagTab, bGrid)
                flagTab.Tag = 0
            End If
        End If
    End Sub

    Private Sub FileCloseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FileCloseToolStripMenuItem.Click
        '現在のウィンドウを閉じる
        ActiveMdiChild.Close()
    End Sub

    Private Sub CloseAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloseAllToolStripMenuItem.Click
        '全てのウィンドウを閉じる
        While m_ChildFormNumber > 0
            Dim prevnum As Integer
            prevnum = m_ChildFormNumber
            ActiveMdiChild.Close()
            If prevnum = m_ChildFormNumber Then
                Exit While
            End If
        End While
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub mainfrm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        'mainウィンドウの状態(大きさ、位置)を退避
        With My.Computer.Registry
            ' State is stored as its integer value. Position and size are stored only in the
            ' normal state, so closing maximized keeps the last normal bounds for the next start.
            .SetValue("HKEY_CURRENT_USER\software\APPRONV60", "main_s", CInt(Me.WindowState))
            If Me.WindowState = FormWindowState.Normal Then
                .SetValue("HKEY_CURRENT_USER\software\APPRONV60", "main_x", Me.Location.X)
                .SetValue("HKEY_CURRENT_USER\software\APPRONV60", "main_y", Me.Location.Y)
                .SetValue("HKEY_CURRENT_USER\software\APPRONV60", "main_w", Me.Width)
                .SetValue("HKEY_CURRENT_USER\software\APPRONV60", "main_h", Me.Height)
            End If
            'ツールバー表示状態を退避
            .SetValue("HKEY_CURRENT_USER\software\APPRONV60", "ToolBar", CInt(ToolBarToolStripMenuItem.CheckState))
        End With
    End Sub

    Private Sub SaveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveToolStripMenuItem.Click, SaveToolStripButton.Click
        Dim ffilename As String = ""
        Dim temfrm As menufrm

        ' Assumes the active child is a menufrm. The Tag test decides between asking for a new
        ' path and overwriting the file already tied to this window.
        temfrm = ActiveMdiChild
        '初回保存の場合
        If temfrm.Tag = "" Then
            'データの新規保存
            If NewSave(ffilename) = True Then
                ActiveMdiChild.Text = ffilename
                ActiveMdiChild.Tag = ffilename
            Else
                ' On a cancelled or failed save the handler exits before the flag reset, so the
                ' window still counts as modified.
                Exit Sub
            End If
        Else
            'データの上書き保存
            If save_treat(temfrm.Tag) = False Then Exit Sub
        End If
        ' Reached only after a successful save, and marks the card set as unmodified.
        temfrm.MenuTab.Tag = 0
    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveAsToolStripMenuItem.Click
        Dim ffilename As String = ""
        Dim temfrm As menufrm

        ' Always asks for a path, even when the window already has a file. The new path then
        ' replaces the title and Tag.
        temfrm = ActiveMdiChild
        'データの新規保存
        If NewSave(ffilename) = True Then
            ActiveMdiChild.Text = ffilename
            ActiveMdiChild.Tag = ffilename
            temfrm.MenuTab.Tag = 0
        End If
    End Sub

    Private Sub CopyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyToolStripMenuItem.Click, CopyToolStripButton.Click, CopyPopMenuItem.Click
        ' 範囲のコピー
        Dim keyGrid As New DataGridView
        Dim flagTab As New TabControl
        ' After GetTabGrid, keyGrid is used as the grid on the active child's selected tab and
        ' flagTab as its tab control. This pattern repeats in the handlers below.
        GetTabGrid(ActiveMdiChild, flagTab, keyGrid)
        Try
            ' Copy is enabled only for this call and disabled again after it. The clipboard text
            ' has tab-separated columns and one row a line, the form that Paste splits.
            keyGrid.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithAutoHeaderText
            If keyGrid.GetCellCount(DataGridViewElementStates.Selected) > 0 Then
                Clipboard.SetText(keyGrid.GetClipboardContent().GetText(), TextDataFormat.Text)
            End If
            keyGrid.ClipboardCopyMode = DataGridViewClipboardCopyMode.Disable
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Each clipboard line is inserted as a new row above the current row, in order. Only fields 0
    ''' and 2 are written, to columns 0 and 2, and field 1 is ignored. For example,
    ''' "A&lt;tab&gt;x&lt;tab&gt;50" becomes a new row with "A" in column 0 and "50" in column 2.
    ''' </summary>
    Private Sub PasteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PasteToolStripMenuItem.Click, PasteToolStripButton.Click, PastePopMenuItem.Click
        Dim EachCell() As String
        Dim keyGrid As New DataGridView
        Dim flagTab As New TabControl
        GetTabGrid(ActiveMdiChild, flagTab, keyGrid)
        Try
            If Clipboard.ContainsData(DataFormats.Text) = True Then
                'クリップボードの文字列を行に分割
                ' Rows end with CRLF on Windows and LF under Mono.
                Dim EachRow() As String = Split(Clipboard.GetText().Replace(vbCrLf, vbLf), vbLf, -1, CompareMethod.Text)
                For i As Integer = 0 To UBound(EachRow)
                    EachCell = Split(EachRow(i), vbTab, -1, CompareMethod.Text)
                    ' After the insert the current row has moved down one place, so RowIndex - 1
                    ' addresses the row just inserted.
                    keyGrid.Rows.Insert(keyGrid.CurrentCell.RowIndex)
                    keyGrid.CurrentCell = keyGrid.Rows(keyGrid.CurrentCell.RowIndex - 1).Cells(0)
                    If EachCell(0) <> "" Then
                        keyGrid.CurrentCell.Value = EachCell(0)
                    End If
                    ' Lines with fewer than three fields fill only column 0.
                    If UBound(EachCell) >= 2 Then
                        If EachCell(2) <> "" Then
                            keyGrid.CurrentCell = keyGrid.Rows(keyGrid.CurrentCell.RowIndex).Cells(2)
                            keyGrid.CurrentCell.Value = EachCell(2)
                        End If
                    End If
                    ' Moves back to the row that was current before the insert, so the next line
                    ' is inserted below this one.
                    keyGrid.CurrentCell = keyGrid.Rows(keyGrid.CurrentCell.RowIndex + 1).Cells(0)
                Next
            End If
        Catch ex As Exception

        End Try
        ' Set even when the clipboard held no text or an exception was swallowed.
        flagTab.Tag = 1
    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SelectAllToolStripMenuItem.Click
        Dim keyGrid As New DataGridView
        Dim flagTab As New TabControl
        GetTabGrid(ActiveMdiChild, flagTab, keyGrid)
        keyGrid.SelectAll()
    End Sub

    Private Sub CascadeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CascadeToolStripMenuItem.Click
        ' ウィンドウのカスケード表示
        LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub TileVerticalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TileVerticalToolStripMenuItem.Click
        ' ウィンドウを左右に並べて表示
        LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub TileHorizontalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TileHorizontalToolStripMenuItem.Click
        ' ウィンドウを上下に並べて表示
        LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub ArrangeIconsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ArrangeIconsToolStripMenuItem.Click
        ' アイコンの整列
        LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    Private Sub FoodSelectToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FoodSelectToolStripMenuItem.Click, FoodSelectToolStripButton.Click, FoodSelectPopMenuItem.Click
        indexfrm.Show()
        indexfrm.BringToFront()
    End Sub

    Private Sub FoodDeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FoodDeleteToolStripMenuItem.Click, FoodDeleteToolStripButton.Click, FoodDeletePopMenuItem.Click
        Dim keyGrid As New DataGridView
        Dim flagTab As New TabControl
        GetTabGrid(ActiveMdiChild, flagTab, keyGrid)
        ' The last grid row is never deleted. A row with an empty column 0 goes without asking,
        ' and any other row asks for confirmation first, naming the food from column 1.
        If keyGrid.CurrentCell.RowIndex <> keyGrid.RowCount - 1 Then
            If keyGrid.Rows(keyGrid.CurrentCell.RowIndex).Cells(0).Value = "" Then
                keyGrid.Rows.Remove(keyGrid.CurrentRow)
                flagTab.Tag = 1
            Else
                If MsgBox("食材:【 " & keyGrid.Rows(keyGrid.CurrentCell.RowIndex).Cells(1).Value & " 】を削除します。", MsgBoxStyle.OkCancel _
           Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, "APPRON Ver.6.0") = MsgBoxResult.Ok Then
                    keyGrid.Rows.Remove(keyGrid.CurrentRow)
                    flagTab.Tag = 1
                End If
            End If
        End If
    End Sub

    Private Sub DeleteSomeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteSomeToolStripMenuItem.Click
        Dim keyGrid As New DataGridView
        Dim flagTab As New TabControl
        GetTabGrid(ActiveMdiChild, flagTab, keyGrid)
        Dim j, minpos, maxpos As Integer
        ' Finds the lowest and highest row touched by the selection. The whole span between them
        ' is deleted, including rows that have no selected cell.
        minpos = keyGrid.SelectedCells(0).RowIndex
        maxpos = minpos
        For j = 1 To keyGrid.SelectedCells.Count - 1
            If minpos > keyGrid.SelectedCells(j).RowIndex Then
                minpos = keyGrid.SelectedCells(j).RowIndex
            ElseIf maxpos < keyGrid.SelectedCells(j).RowIndex Then
                maxpos = keyGrid.SelectedCells(j).RowIndex
            End If
        Next
        If MsgBox("【 " & keyGrid.Rows(minpos).Cells(1).Value & " ～ " & keyGrid.Rows(maxpos).Cells(1).Value & " 】を一括削除します。", MsgBoxStyle.OkCancel _
         Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, "APPRON Ver.6.0") = MsgBoxResult.Ok Then
            For j = minpos To maxpos
                ' Each removal shifts later rows up, so deleting at minpos span-length times
                ' clears the span. For example, min 2 and max 4 removes index 2 three times.
                keyGrid.Rows.Remove(keyGrid.Rows(minpos))
            Next
            flagTab.Tag = 1
        End If
    End Sub

    Private Sub FoodInsertToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FoodInsertToolStripMenuItem.Click, FoodInsertToolStripButton.Click, FoodInsertPopMenuItem.Click
        Dim keyGrid As New DataGridView
        Dim flagTab As New TabControl
        GetTabGrid(ActiveMdiChild, flagTab, keyGrid)
        ' Re-reads the grid as the first control on the selected tab page.
        keyGrid = flagTab.SelectedTab.Controls(0)
        ' Inserts an empty row above the current row.
        keyGrid.Rows.Insert(keyGrid.CurrentCell.RowIndex)
        flagTab.Tag = 1
    End Sub

    Private Sub FoodNameToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NameToolStripButton.Click, FoodNameToolStripMenuItem.Click, FoodNamePopMenuItem.Click
        Dim keyGrid As New DataGridView
        Dim flagTab As New TabControl
        GetTabGrid(ActiveMdiChild, flagTab, keyGrid)
        ' Pre-fills the rename dialog with the selected tab's current name.
        namechange.MenuNameChangeTBox.Text = flagTab.SelectedTab.Text
        namechange.ShowDialog()
    End Sub

    Private Sub SheetAddToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SheetAddToolStripMenuItem.Click, SheetInsertToolStripButton.Click, SheetAddPopMenuItem.Click
        Dim keyGrid As New DataGridView
        Dim flagTab As New TabControl
        GetTabGrid(ActiveMdiChild, flagTab, keyGrid)
        ' The new tab is named from the count before it is added. With 5 tabs it is 献立06.
        flagTab.TabPages.Add("献立" & Format(flagTab.TabCount + 1, "00"))
        flagTab.Tag = 1
    End Sub

    Private Sub SheetDeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SheetDeleteToolStripMenuItem.Click, SheetDeleteToolStripButton.Click, SheetDeletePopMenuItem.Click
        Dim sheetName As String
        Dim keyGrid As New DataGridView
        Dim flagTab As New TabControl
        GetTabGrid(ActiveMdiChild, flagTab, keyGrid)
        '献立シートが１枚の場合削除中止
        If flagTab.TabCount = 1 Then
            MsgBox("すべての献立カードを削除できません。", MsgBoxStyle.Exclamation, "APPRON Ver.6.0")
            Exit Sub
        End If
        sheetName = flagTab.SelectedTab.Text
        ' A sheet with an empty cell in column 2, row 0 is removed without asking, because OrElse
        ' skips the message box. Otherwise only Cancel keeps it.
        If keyGrid(2, 0).Value = "" OrElse MsgBox("献立カード:【 " & sheetName & " 】を削除ます。", MsgBoxStyle.OkCancel _
         Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, "APPRON Ver.6.0") <> MsgBoxResult.Cancel Then
            ' Disposing the tab page removes it from the tab control.
            flagTab.SelectedTab.Dispose()
            flagTab.Tag = 1
        End If
    End Sub

    Private Sub CalAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CalAllToolStripMenuItem.Click, CalAllToolStripButton.Click
        Dim i As Integer
        Dim keyGrid As New DataGridView
        Dim flagTab As New TabControl
        GetTabGrid(ActiveMdiChild, flagTab, keyGrid)
        ' One flag per tab, all set to True, so the result dialog covers every sheet of the active
        ' window.
        ReDim menuflag(flagTab.TabCount - 1)
        For i = 0 To flagTab.TabCount - 1
            menuflag(i) = True
        Next
        resultfrm.ShowDialog()
    End Sub

    Private Sub OptionDisplayToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OptionDisplayToolStripMenuItem.Click
        Dim i As Integer
        Dim keyGrid As New DataGridView
        Dim flagTab As New TabControl
        GetTabGrid(ActiveMdiChild, flagTab, keyGrid)
        dispset.ComponentsCheckedListBox.Items.Clear()
        ' The list offers components from index 4 up to TOTAL_COMP_NUM, so list item n is
        ' component n+4.
        For i = 4 To TOTAL_COMP_NUM
            dispset.ComponentsCheckedListBox.Items.Add(CompPP(i).Name, CheckState.Unchecked)
        Next
        ' Columns from index 3 onward carry their component index in Tag. A column tagged 10
        ' therefore checks item 6, which is CompPP(10).Name.
        For i = 3 To keyGrid.ColumnCount - 1
            dispset.ComponentsCheckedListBox.SetItemChecked(CInt(keyGrid.Columns.Item(i).Tag) - 4, True)
        Next
        dispset.ShowDialog()
    End Sub

    Private Sub OptionPrintToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OptionPrintToolStripMenuItem.Click
        With PageSetupDlg
            ' Shows margins in millimetres rather than inches.
            .EnableMetric = True
            ' The kept settings, which the results print with, are edited and copied back only on OK.
            resultfrm.LoadPrintSettings()
            .PageSettings = resultfrm.PrintDocs.DefaultPageSettings
            .Document = resultfrm.PrintDocs
        End With

        If (PageSetupDlg.ShowDialog() = DialogResult.OK) Then
            resultfrm.PrintDocs.DefaultPageSettings = PageSetupDlg.PageSettings
            resultfrm.SavePrintSettings()
        End If
    End Sub

    Private Sub ToolBarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToolBarToolStripMenuItem.Click
        ' Switches the check state and toolbar visibility together. The check state is written to
        ' the registry when the main window closes.
        If ToolBarToolStripMenuItem.CheckState = CheckState.Checked Then
            ToolBarToolStripMenuItem.CheckState = CheckState.Unchecked
            ToolStrip.Visible = False
        Else
            ToolBarToolStripMenuItem.CheckState = CheckState.Checked
            ToolStrip.Visible = True
        End If
    End Sub

    Private Sub HelpToolStripButton_Click(sender As Object, e As EventArgs) Handles HelpToolStripButton.Click
        ' Opens the help file whose path was set from the data folder during load.
        Help.ShowHelp(Me, HelpPro.HelpNamespace)
    End Sub

    Private Sub ContentsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ContentsToolStripMenuItem.Click
        Help.ShowHelp(Me, HelpPro.HelpNamespace)
    End Sub

    Private Sub IndexToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IndexToolStripMenuItem.Click
        ' Opens the same help file at its index.
        Help.ShowHelpIndex(Me, HelpPro.HelpNamespace)
    End Sub

    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        ' Reuses the splash form as the About box, with its OK button shown so it can be closed.
        splashfrm.splashOKButton.Visible = True
        splashfrm.ShowDialog()
    End Sub

End Class
End Namespace
