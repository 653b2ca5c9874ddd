' Holds the shared tables and helpers of a food-composition menu calculator. Lookup tables map
' food codes and nicknames to food numbers and names, and a random-access data file supplies each
' food's per-100 component values. Each menu window is a tab control whose pages each carry a
' grid. Add_dGrid builds a grid with one column per enabled component, OneFoodSet fills it row by
' row, and ReCalc totals it into row 0. Menu files are comma-separated text: load_treat fills a
' new window from one, save_treat writes the active window back, and the shared tmp_dflag and
' OldIDused flags carry file-format state into the column layout and the code lookup.
Namespace appron
Module appronbas
    ''' <summary>
    ''' Picked by a component's Float value: 0 gives whole numbers, 1 one decimal and 2 two
    ''' decimals, each with thousands separators.
    ''' </summary>
    Public ReadOnly VAL_FMT() As String = {"###,##0", "##,##0.0", "#,##0.00"}
    Public ReadOnly TOTAL_FOOD_NUM As Integer = 2190
    Public ReadOnly TOTAL_COMP_NUM As Integer = 172
    Public ReadOnly GROUP_NUM As Integer = 17
    ''' <summary>
    ''' Eighteen entries, read at indexes 0 through GROUP_NUM by NumtoName; group g spans
    ''' EACH_GROUP_NUM(g) + 1 consecutive food numbers.
    ''' </summary>
    Public ReadOnly EACH_GROUP_NUM() As Integer = {158, 61, 26, 92, 42, 361, 173, 48, 52, 418, 290, 19, 57, 30, 140, 57, 128, 21}
    Public ReadOnly TOTAL_NICNAME_NUM As Integer = 1941
    Public ReadOnly TRANS_ID_NUM As Integer = 47
    ''' <summary>
    ''' Upper bounds are inclusive, so CompPP has 173 entries (0 to 172), one per component index
    ''' used as a column Tag.
    ''' </summary>
    Public CompPP(TOTAL_COMP_NUM) As CompProperty
    ''' <summary>
    ''' IDtoNum binary-searches this table, so entries must stay sorted by trimmed ID in
    ''' case-insensitive text order.
    ''' </summary>
    Public FoodID(TOTAL_FOOD_NUM) As FoodIDProperty
    ''' <summary>
    ''' NictoNum binary-searches this table, so it must stay sorted by NicName in case-insensitive
    ''' text order.
    ''' </summary>
    Public FoodNicname(TOTAL_NICNAME_NUM) As FoodNicNameProperty
    Public FoodNames()() As String
    Public FoodDataDir As String
    Public Const CARD_NO = 5
    Public AddMenuFileName As String
    Public menuflag() As Boolean
    ''' <summary>
    ''' Set by load_treat when a file lacks the current header; while True, IDtoNum falls back to
    ''' IDTranslator for codes it cannot find.
    ''' </summary>
    Public OldIDused As Boolean = False
    Public IDTranslator(TRANS_ID_NUM) As IDConvert
    ''' <summary>
    ''' Written by the nickname choice dialog and read by NictoNum after the dialog closes; -1 and
    ''' -9 are passed through as results.
    ''' </summary>
    Public SelectedNicNamePos As Integer
    ''' <summary>
    ''' load_treat treats any non-zero value as meaning a menu window is open.
    ''' </summary>
    Public m_ChildFormNumber As Integer = 0
    ''' <summary>
    ''' One character per component index, "1" where that component gets a column; load_treat fills
    ''' it from a file's header, in the layout save_treat writes.
    ''' </summary>
    Public tmp_dflag As String
    ''' <summary>
    ''' Fixed-size record of food.dat; its Len sets the random-access record length, so field sizes
    ''' must match the file layout. Comp holds 170 values, for component indexes 3 through 172.
    ''' </summary>
    Structure FoodProperty
        <VBFixedString(5)> Dim ID As String
        <VBFixedString(43)> Dim Name As String
        <VBFixedArray(169)> Dim Comp() As Double
    End Structure

    Structure IDConvert
        Dim OldID As String
        Dim NewNum As Integer
    End Structure

    Structure FoodIDProperty
        Dim ID As String
        Dim Num As Integer
    End Structure

    ''' <summary>
    ''' One nickname can stand for several foods; NicNum says how many entries of FoodNum are used.
    ''' </summary>
    Structure FoodNicNameProperty
        Dim NicName As String
        Dim NicNum As Integer
        Dim FoodNum() As Integer
    End Structure

    Structure CompProperty
        Dim Name As String
        Dim Length As Integer
        Dim Unit As String
        Dim Float As Integer
    End Structure

    ''' <summary>
    ''' Reads record p into OneFood, with random-access records counted from 1. On failure only a
    ''' message box reports it, so the caller cannot tell from the call itself.
    ''' </summary>
    Sub OneFoodGet(ByVal p As Long, ByRef OneFood As FoodProperty)
        Dim f_name As String

        On Error GoTo Errhandle
        f_name = FoodDataDir & "food.dat"
        ' File number 1 is fixed, so it must not be held open elsewhere when this runs; other
        ' processes are locked out for the single read.
        FileOpen(1, f_name, OpenMode.Random, OpenAccess.Read, OpenShare.LockReadWrite, Len(OneFood))
        FileGet(1, OneFood, p)
        FileClose(1)
        Exit Sub
Errhandle:
        FileClose(1)
        MsgBox("食品成分値を読み込めませんでした。", MsgBoxStyle.Exclamation, "APPRON Ver.6.0")
    End Sub
    ''' <summary>
    ''' Returns the food number for a code, or -1. The binary search uses exclusive bounds: low
    ''' starts below index 0 and high above the last index, so with 2191 entries the first probe is
    ''' index 1095 and the loop stops once the bounds meet.
    ''' </summary>
    Function IDtoNum(ByVal ID As String) As Long
        Dim found As Long = -1
        Dim low As Integer = -1
        Dim high As Integer = TOTAL_FOOD_NUM + 1

        Do While ((found = -1) And (low + 1) <> high)
            Dim middle As Integer = (low + high) \ 2
            Select Case StrComp(Trim(FoodID(middle).ID), ID, CompareMethod.Text)
                Case 0
                    found = middle
                Case 1
                    high = middle
                Case -1
                    low = middle
            End Select
        Loop

        ' Translator entries 0 to 42 are scanned linearly, and only while OldIDused is set by
        ' loading an older file.
        If found = -1 Then
            IDtoNum = -1
            If OldIDused Then
                Dim n As Integer
                For n = 0 To 42
                    If StrComp(ID, IDTranslator(n).OldID, CompareMethod.Text) = 0 Then
                        IDtoNum = IDTranslator(n).NewNum
                        Exit For
                    End If
                Next
            End If
        Else
            IDtoNum = FoodID(found).Num
        End If

    End Function

    ''' <summary>
    ''' Converts a food number to its name. Example: Num 200 passes group 0 (numbers 1 to 159), sets
    ''' groupStart to 160, stops in group 1 whose last number is 221, and returns FoodNames(1)(40).
    ''' </summary>
    Function NumtoName(ByVal Num As Integer) As String
        Dim groupStart As Integer = 1
        Dim group As Integer
        For group = 0 To GROUP_NUM
            If (groupStart + EACH_GROUP_NUM(group)) >= Num Then
                Exit For
            End If
            groupStart = groupStart + EACH_GROUP_NUM(group) + 1
        Next
        NumtoName = FoodNames(group)(Num - groupStart)
    End Function

    ''' <summary>
    ''' Returns a food number for a nickname, -1 if the nickname is not in the table, or, when it
    ''' names several foods, the one the user picks in the list dialog.
    ''' </summary>
    Function NictoNum(ByVal Nic As String) As Long
        Dim found As Long = -1
        Dim low As Integer = -1
        Dim high As Integer = TOTAL_NICNAME_NUM + 1

        Do While ((found = -1) And (low + 1) <> high)
            Dim middle As Integer = CInt((low + high) / 2)
            Select Case StrComp(FoodNicname(middle).NicName, Nic, CompareMethod.Text)
                Case 0
                    found = middle
                Case 1
                    high = middle
                Case -1
                    low = middle
            End Select
        Loop
        If found = -1 Then
            NictoNum = -1
        Else
            If FoodNicname(found).NicNum = 1 Then
                NictoNum = FoodNicname(found).FoodNum(0)
            Else
                ' The list rows follow FoodNum order, so the index the dialog reports maps
                ' straight back into FoodNum.
                With posfoodlistfrm.FoodListBox

                    .Items.Clear()
                    .BeginUpdate()
                    For i = 0 To FoodNicname(found).NicNum - 1
                        .Items.Add(NumtoName(FoodNicname(found).FoodNum(i)))
                    Next
                    .EndUpdate()
                End With
                posfoodlistfrm.ShowDialog()
                ' The dialog's -1 and -9 are returned unchanged, so callers see -1 both for an
                ' unknown nickname and for this dialog result.
                If (SelectedNicNamePos = -1) Or (SelectedNicNamePos = -9) Then
                    NictoNum = SelectedNicNamePos
                Else
                    NictoNum = FoodNicname(found).FoodNum(SelectedNicNamePos)
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Opens a menu file in a new child window and returns True, or returns False if the user
    ''' declines an older file or reading fails.
    ''' </summary>
    Function load_treat(ByVal FileName As String) As Boolean
        Dim dataGrid As New DataGridView
        Dim fTab As New TabControl
        Dim frm As New menufrm
        Dim unused As Boolean
        Dim i As Integer
        Dim sheetcount As Integer
        Dim code As String
        Dim weight As String
        Dim prev_dflag As String = tmp_dflag

        On Error GoTo Errhandle
        unused = True
        ' An open window counts as used if any sheet has a value in its total-weight cell (column
        ' 2 of row 0); if none has, it is closed so the file replaces it instead of opening beside
        ' it.
        If m_ChildFormNumber <> 0 Then
            frm = mainfrm.ActiveMdiChild
            GetTabGrid(frm, fTab, dataGrid)
            For i = 0 To fTab.TabCount - 1
                dataGrid = fTab.TabPages(i).Controls(0)
                If dataGrid(2, 0).Value <> "" Then
                    unused = False
                    Exit For
                End If
            Next
        End If
        If unused And (m_ChildFormNumber <> 0) Then
            frm.Close()
            mainfrm.Update()
        End If

        ' The TabControl found here receives one page per sheet; each page must hold its grid as
        ' its first control before the rows are filled.
        frm = New menufrm
        frm.MdiParent = mainfrm
        frm.Text = FileName
        frm.Tag = FileName
        For i = 0 To frm.Controls.Count - 1
            If TypeOf frm.Controls(i) Is TabControl Then
                fTab = frm.Controls(i)
                Exit For
            End If
        Next
        ' Fields are split on commas in the system default encoding; the parser's default
        ' whitespace trimming drops the blank that save_treat writes after each comma.
        Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(FileName, System.Text.Encoding.Default)
            Dim j As Integer
            Dim entrycount As Integer

            MyReader.TextFieldType = FileIO.FieldType.Delimited
            MyReader.SetDelimiters(",")
            Dim currentRow As String()

            ' Header row: field 0 is the format tag, field 1 the column flag string and field 2
            ' the number of sheets.
            currentRow = MyReader.ReadFields()
            If StrComp(currentRow(0), "APPRONV60", CompareMethod.Text) = 0 Then
                OldIDused = False
                tmp_dflag = currentRow(1)
                sheetcount = CInt(currentRow(2))
                For i = 0 To sheetcount - 1
                    fTab.TabPages.Add("loading...")
                Next

                ' Sheet row: field 0 is the sheet name, field 1 the entry count, then one code and
                ' weight pair per entry, so entry 1 uses fields 4 and 5.
                For i = 0 To sheetcount - 1
                    currentRow = MyReader.ReadFields
                    fTab.TabPages(i).Text = currentRow(0)
                    entrycount = CInt(currentRow(1))
                    ' The sheet is selected and its grid made active because values go in through
                    ' CurrentCell, the way a user would type them.
                    fTab.SelectedTab = fTab.TabPages(i)
                    dataGrid = fTab.TabPages(i).Controls(0)
                    frm.ActiveControl = dataGrid
                    For j = 0 To entrycount - 1
                        code = currentRow(j * 2 + 2)
                        If code <> "" Then
                            weight = currentRow(j * 2 + 3)
                            ' The code goes into the blank last row and the weight one row above
                            ' the new last row, so this relies on entering a code adding a fresh
                            ' row beneath it.
                            dataGrid.CurrentCell = dataGrid(0, dataGrid.RowCount - 1)
                            dataGrid.CurrentCell.Value = code
                            dataGrid.CurrentCell = dataGrid(2, dataGrid.RowCount - 2)
                            dataGrid.CurrentCell.Value = weight
                        Else
                            ' An empty code keeps a blank row in place.
                            dataGrid.RowCount += 1
                        End If
                    Next
                    dataGrid.CurrentCell = dataGrid(1, dataGrid.RowCount - 1)
                Next
            Else
                If MsgBox("このファイルはAPPRON Ver.6.0のファイルでではありません。読み込みを行いますがすべて読み込めるとは限りません。また、上書き保存すると旧バージョンのAPPRONで使用できなくなります。", MsgBoxStyle.Question Or MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, "APPRON Ver.6.0") = MsgBoxResult.Cancel Then
                    Return False
                End If
                ' Older files keep the same sheet rows but get a fixed column layout and may carry
                ' old codes, which IDtoNum then translates.
                OldIDused = True
                tmp_dflag = "11101001010000000001011100100000000000010000001110001011000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000"
                sheetcount = CInt(currentRow(2))
                For i = 0 To sheetcount - 1
                    fTab.TabPages.Add("loading...")
                Next
                For i = 0 To sheetcount - 1
                    currentRow = MyReader.ReadFields
                    fTab.TabPages(i).Text = currentRow(0)
                    entrycount = CInt(currentRow(1))
                    fTab.SelectedTab = fTab.TabPages(i)
                    dataGrid = fTab.TabPages(i).Controls(0)
                    frm.ActiveControl = dataGrid
                    For j = 0 To entrycount - 1
                        code = currentRow(j * 2 + 2)
                        If code <> "" Then
                            weight = currentRow(j * 2 + 3)
                            dataGrid.CurrentCell = dataGrid(0, dataGrid.RowCount - 1)
                            dataGrid.CurrentCell.Value = code
                            dataGrid.CurrentCell = dataGrid(2, dataGrid.RowCount - 2)
                            dataGrid.CurrentCell.Value = weight
                        Else
                            dataGrid.RowCount += 1
                        End If
                    Next
                    dataGrid.CurrentCell = dataGrid(1, dataGrid.RowCount - 1)
                Next
            End If
        End Using
        fTab.SelectedTab = fTab.TabPages(0)
        frm.Show()
        Return True
Errhandle:
        ' New windows take their columns from tmp_dflag, so a file that can't be read leaves it as it was.
        tmp_dflag = prev_dflag
        MsgBox("献立ファイルを読み込めませんでした。", MsgBoxStyle.Exclamation, "APPRON Ver.6.0")
        Return False
    End Function

    ''' <summary>
    ''' Writes every sheet of the active window to FileName and returns True, or shows a message and
    ''' returns False on error.
    ''' </summary>
    Function save_treat(ByRef FileName As String) As Boolean
        Dim dataGrid As New DataGridView
        Dim fTab As New TabControl
        Dim i As Integer
        Dim j As Integer
        Dim val As String
        Dim dispFlag As String

        On Error GoTo Errhandle
        Dim frm As Form = mainfrm.ActiveMdiChild
        GetTabGrid(frm, fTab, dataGrid)

        ' One character per component index. Each shown column sets the character at its Tag plus
        ' 1, because Mid counts from 1, so Tag 5 sets the sixth character. Columns are read from
        ' the selected sheet's grid only, so all sheets are taken to share one layout.
        dispFlag = "00000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000"
        For i = 0 To dataGrid.ColumnCount - 1
            Mid(dispFlag, CInt(dataGrid.Columns(i).Tag) + 1, 1) = "1"
        Next

        Dim mstrm As IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(FileName, False, System.Text.Encoding.Default)
        val = "APPRONV60, " & dispFlag & ", " & CStr(fTab.TabCount)
        mstrm.WriteLine(val)
        val = ""
        For i = 0 To fTab.TabCount - 1
            dataGrid = fTab.TabPages(i).Controls(0)
            ' Commas in a sheet name become full-width commas so the name stays one field. The
            ' count leaves out the total row and the trailing blank row: RowCount 5 gives 3
            ' entries, rows 1 to 3.
            val = fTab.TabPages(i).Text.Replace(",", "，") & ", " & CStr(dataGrid.RowCount - 2) & ", "
            For j = 0 To dataGrid.RowCount - 3
                ' CDbl turns the displayed weight back into a plain number, so thousands
                ' separators from formatting cannot split the field. Each line ends with a
                ' separator, which the loader ignores because it reads fields by position.
                val = val & CStr(dataGrid(0, j + 1).Value) & ", " & CStr(CDbl(dataGrid(2, j + 1).Value)) & ", "
            Next
            mstrm.WriteLine(val)
        Next
        mstrm.Close()
        Return True
Errhandle:
        If mstrm IsNot Nothing Then mstrm.Close()
        MsgBox("献立ファイルを保存できませんでした。", MsgBoxStyle.Exclamation, "APPRON Ver.6.0")
        Return False
    End Function

    ''' <summary>
    ''' Asks for a path under My Documents. On OK it hands the chosen name back through FileName and
    ''' returns save_treat's result; on cancel it returns False without writing.
    ''' </summary>
    Function NewSave(ByRef FileName As String) As Boolean
        Dim ksDlg As New SaveFileDialog()
        ksDlg.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        ksDlg.Filter = "献立ファイル (*.amn)|*.amn|すべてのファイル (*.*)|*.*"
        If (ksDlg.ShowDialog() = DialogResult.OK) Then
            FileName = ksDlg.FileName
            If (save_treat(FileName) = False) Then
                NewSave = False
            Else
                NewSave = True
            End If
        Else
            NewSave = False
        End If
    End Function

    ''' <summary>
    ''' Builds dGrid's columns from dispFlag and adds the grid to the last tab page, so that page
    ''' must be added first. dispFlag needs 173 entries, and each column's Tag keeps its component
    ''' index for OneFoodSet, ReCalc and save_treat.
    ''' </summary>
    Sub Add_dGrid(ByRef ftab As TabControl, ByRef dGrid As DataGridView, ByRef dispFlag() As Boolean)
        Dim i As Integer

        Dim j As Integer = ftab.TabCount - 1
        dGrid.ColumnCount = 0
        Dim n As Integer = 0
        For i = 0 To TOTAL_COMP_NUM
            If dispFlag(i) Then
                dGrid.ColumnCount += 1
                dGrid.Columns(n).Name = CompPP(i).Name
                dGrid.Columns(n).Tag = i
                dGrid.Columns(n).SortMode = DataGridViewColumnSortMode.NotSortable
                dGrid.Columns(n).ReadOnly = True
                n += 1
            End If
        Next

        With dGrid
            .BorderStyle = BorderStyle.None
            .Dock = DockStyle.Fill
            .GridColor = Color.LightGray
            .EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.WrapMode = DataGridViewTriState.False

            .ColumnHeadersVisible = True
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.False
            .RowHeadersVisible = False

            .AllowUserToAddRows = False
            .AllowUserToResizeRows = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells


            ' The first three shown columns are code, name and weight, the only editable ones, so
            ' dispFlag must enable at least three components.
            .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            .Columns(0).ReadOnly = False
            .Columns(1).ReadOnly = False
            .Columns(2).ReadOnly = False
            .Columns(1).Frozen = True

            ' Row 0 is the read-only totals row that ReCalc fills, and row 1 is the first entry
            ' row; with AllowUserToAddRows off, new rows come only from code.
            .RowCount = 2
            dGrid(1, 0).Value = "【 合計 】"
            dGrid(1, 0).ReadOnly = True
            dGrid(1, 0).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dGrid(0, 0).ReadOnly = True
            dGrid(1, 0).ReadOnly = True
            dGrid(2, 0).ReadOnly = True

            dGrid.Rows(0).DefaultCellStyle.BackColor = Color.Linen
            dGrid.Rows(0).Frozen = True

            .CurrentCell = dGrid(1, 1)
        End With
        ftab.TabPages(j).Controls.Add(dGrid)
    End Sub

    ''' <summary>
    ''' Returns through its ByRef arguments the first TabControl among the form's direct controls
    ''' and the grid on that control's selected page.
    ''' </summary>
    Sub GetTabGrid(ByRef ActiveChild As Form, ByRef ftab As TabControl, ByRef dGrid As DataGridView)
        Dim i As Integer

        For i = 0 To ActiveChild.Controls.Count - 1
            If TypeOf ActiveChild.Controls(i) Is TabControl Then
                ftab = ActiveChild.Controls(i)
                Exit For
            End If
        Next
        dGrid = ftab.SelectedTab.Controls(0)

    End Sub

    ''' <summary>
    ''' Fills row gRow from one food record scaled to weight wt. Column Tag n maps to Comp(n - 3),
    ''' since components 0 to 2 are the code, name and weight columns.
    ''' </summary>
    Sub OneFoodSet(ByRef dGrid As DataGridView, ByVal gRow As Integer, ByRef OneFood As FoodProperty, ByVal wt As Double)
        Dim i As Integer
        Dim n As Integer

        dGrid(0, gRow).Value = Trim(OneFood.ID)
        dGrid(1, gRow).Value = Trim(OneFood.Name)
        dGrid(2, gRow).Value = Format(wt, VAL_FMT(CompPP(2).Float))

        For i = 3 To dGrid.ColumnCount - 1
            n = CInt(dGrid.Columns(i).Tag)
            ' A stored -1 leaves the cell blank. Otherwise the per-100 value is scaled: 2.5 at
            ' weight 40 gives 2.5 * 40 / 100 = 1, shown as "1.0" when the component's Float is 1.
            If OneFood.Comp(n - 3) = -1 Then
                dGrid(i, gRow).Value = ""
            Else
                dGrid(i, gRow).Value = Format(OneFood.Comp(n - 3) * wt / 100, VAL_FMT(CompPP(n).Float))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Recomputes the totals in row 0 from rows 1 onward: the weight in column 2 first, then each
    ''' component column.
    ''' </summary>
    Sub ReCalc(ByRef dGrid As DataGridView)
        Dim i As Integer
        Dim j As Integer
        Dim wt As Double
        Dim null_flag As Boolean

        wt = 0
        For i = 1 To dGrid.RowCount - 1
            wt += CDbl(dGrid(2, i).Value)
        Next
        dGrid(2, 0).Value = Format(wt, VAL_FMT(CompPP(2).Float))

        For i = 3 To dGrid.ColumnCount - 1
            null_flag = True
            wt = 0
            For j = 1 To dGrid.RowCount - 1
                ' Unset cells compare equal to "" here, so they are skipped; a column with no
                ' values at all gets a blank total, which keeps "no data" apart from a real zero.
                If dGrid(i, j).Value <> "" Then
                    wt += CDbl(dGrid(i, j).Value)
                    null_flag = False
                End If
            Next
            If null_flag = True Then
                dGrid(i, 0).Value = ""
            Else
                dGrid(i, 0).Value = Format(wt, VAL_FMT(CompPP(CInt(dGrid.Columns(i).Tag)).Float))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Turns the main window's document commands on or off together; both branches touch the same
    ''' 25 controls, so each one's Enabled ends up equal to flag.
    ''' </summary>
    Sub MenuSetActivate(ByVal flag As Boolean)
        If flag = True Then
            With mainfrm
                .CalAllToolStripButton.Enabled = True
                .CalPrint.Enabled = True
                .EditMenu.Enabled = True
                .CopyToolStripButton.Enabled = True
                .CopyToolStripMenuItem.Enabled = True

                .FileCloseToolStripMenuItem.Enabled = True

                .FoodDeleteToolStripButton.Enabled = True
                .FoodDeleteToolStripMenuItem.Enabled = True
                .FoodInsertToolStripButton.Enabled = True
                .FoodInsertToolStripMenuItem.Enabled = True
                .FoodNameToolStripMenuItem.Enabled = True
                .FoodSelectToolStripButton.Enabled = True
                .FoodSelectToolStripMenuItem.Enabled = True

                .NameToolStripButton.Enabled = True
                .PasteToolStripButton.Enabled = True
                .PasteToolStripMenuItem.Enabled = True

                .SaveAsToolStripMenuItem.Enabled = True
                .SaveToolStripButton.Enabled = True
                .SaveToolStripMenuItem.Enabled = True
                .SelectAllToolStripMenuItem.Enabled = True

                .SheetAddToolStripMenuItem.Enabled = True
                .SheetDeleteToolStripButton.Enabled = True
                .SheetDeleteToolStripMenuItem.Enabled = True
                .SheetInsertToolStripButton.Enabled = True

                .ToolsMenu.Enabled = True
            End With
        Else
            With mainfrm
                .CalAllToolStripButton.Enabled = False
                .CalPrint.Enabled = False
                .EditMenu.Enabled = False
                .CopyToolStripButton.Enabled = False
                .CopyToolStripMenuItem.Enabled = False
                .FileCloseToolStripMenuItem.Enabled = False
                .FoodDeleteToolStripButton.Enabled = False
                .FoodDeleteToolStripMenuItem.Enabled = False
                .FoodInsertToolStripButton.Enabled = False
                .FoodInsertToolStripMenuItem.Enabled = False
                .FoodNameToolStripMenuItem.Enabled = False
                .FoodSelectToolStripButton.Enabled = False
                .FoodSelectToolStripMenuItem.Enabled = False
                .NameToolStripButton.Enabled = False
                .PasteToolStripButton.Enabled = False
                .PasteToolStripMenuItem.Enabled = False
                .SaveAsToolStripMenuItem.Enabled = False
                .SaveToolStripButton.Enabled = False
                .SaveToolStripMenuItem.Enabled = False
                .SelectAllToolStripMenuItem.Enabled = False
                .SheetAddToolStripMenuItem.Enabled = False
                .SheetDeleteToolStripButton.Enabled = False
                .SheetDeleteToolStripMenuItem.Enabled = False
                .SheetInsertToolStripButton.Enabled = False
                .ToolsMenu.Enabled = False
            End With
        End If
    End Sub
End Module
End Namespace
