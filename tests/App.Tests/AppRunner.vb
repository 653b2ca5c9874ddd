Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program once through its own entry point (My.MyApplication: splash screen, then
''' mainfrm) on a thread of its own, and runs the tests' steps on that thread, where the forms'
''' default instances live.
''' </summary>
Friend Module AppRunner
    Private main As appron.mainfrm, program As Thread
    ' The first menu window as the start left it: its title, and each card's name, first column and total row.
    Friend StartWindow As String

    Friend Function MainForm() As appron.mainfrm
        If main Is Nothing Then
            Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
            program = New Thread(Sub() GetType(appron.mainfrm).Assembly.EntryPoint.Invoke(Nothing, New Object() {New String() {}}))
            program.SetApartmentState(ApartmentState.STA)
            program.IsBackground = True
            program.Start()
            ' The splash screen goes once the main form has loaded.
            main = WaitFor(Function() FindForm(Function(f) TypeOf f Is appron.mainfrm AndAlso f.Visible))
            WaitFor(Function() UI(Function() FindForm(Function(f) TypeOf f Is appron.splashfrm AndAlso f.Visible) Is Nothing))
            StartWindow = UI(Function()
                                 Dim child As appron.menufrm = main.MdiChildren(0)
                                 Return child.Text & " " & String.Join(" ", child.MenuTab.TabPages.Cast(Of TabPage).Select(Function(p) p.Text & ":" & CType(p.Controls(0), DataGridView).Columns(0).Name & "," & CStr(CType(p.Controls(0), DataGridView)(1, 0).Value)))
                             End Function)
        End If
        Return main
    End Function

    ' Quits (ファイル - 終了, no window left to ask for saving) and starts the program again.
    Friend Sub Restart()
        UI(Sub()
               For Each c As appron.menufrm In MainForm().MdiChildren
                   c.MenuTab.Tag = 0
               Next
               MainForm().ExitToolStripMenuItem.PerformClick()
           End Sub)
        program.Join(30000)
        ' A new process counts its windows from none.
        appron.m_ChildFormNumber = 0
        main = Nothing
        MainForm()
    End Sub

    ' Runs work and puts back the values named of HKCU\software\APPRONV60.
    Friend Sub Keep(names() As String, work As Action)
        Dim key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("software\APPRONV60")
        Dim stored = names.Select(Function(n) key.GetValue(n)).ToArray()
        Try
            work()
        Finally
            For i = 0 To names.Length - 1
                If stored(i) Is Nothing Then key.DeleteValue(names(i), False) Else key.SetValue(names(i), stored(i))
            Next
        End Try
    End Sub

    ' Runs work on the program's thread; a dialog left open there fails the test, not the run.
    Friend Function UI(Of T)(work As Func(Of T)) As T
        Dim pending As IAsyncResult = MainForm().BeginInvoke(work)
        If Not pending.AsyncWaitHandle.WaitOne(30000) Then Throw New TimeoutException("a dialog is open")
        Return CType(MainForm().EndInvoke(pending), T)
    End Function

    Friend Sub UI(work As Action)
        UI(Function()
               work()
               Return True
           End Function)
    End Sub

    ''' <summary>
    ''' Runs work, which opens modal dialogs one after another, answers each with the next of
    ''' answers, and returns each dialog's caption and message, a line each.
    ''' </summary>
    Friend Function UIDialog(work As Action, ParamArray answers() As Action(Of Form)) As String
        Dim pending As IAsyncResult = MainForm().BeginInvoke(work)
        Dim answered As Form = Nothing, text As String = ""
        For Each reply In answers
            ' The dialog answered last may not have closed yet; one answered before may come back.
            Dim dlg As Form = WaitFor(Function() UI(Function() FindForm(Function(f) f.Modal AndAlso f.Visible AndAlso f IsNot answered)))
            answered = dlg
            text &= UI(Function() DialogText(dlg)) & vbLf
            ' Not waited for: an answer may open the next dialog.
            MainForm().BeginInvoke(Sub() reply(dlg))
        Next
        If Not pending.AsyncWaitHandle.WaitOne(30000) Then Throw New TimeoutException(text)
        MainForm().EndInvoke(pending)
        Return text
    End Function

    ' Answers Mono's file dialog: the path goes into its file name box, then Open or Save.
    Friend Function AnswerFile(path As String) As Action(Of Form)
        Return Sub(f)
                   f.Controls.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                   f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
               End Sub
    End Function

    ' Raises a control's event as user input does, through its protected On... method.
    Friend Sub Raise(c As Control, method As String, e As EventArgs)
        c.GetType().GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {e.GetType()}, Nothing).Invoke(c, New Object() {e})
    End Sub

    ' A new menu window (ファイル - 新規作成), its selected card's grid.
    Friend Function NewWindow() As appron.menufrm
        Return UI(Function()
                      MainForm().NewToolStripMenuItem.PerformClick()
                      Return CType(MainForm().ActiveMdiChild, appron.menufrm)
                  End Function)
    End Function

    Friend Function Grid(child As appron.menufrm) As DataGridView
        Return UI(Function() CType(child.MenuTab.SelectedTab.Controls(0), DataGridView))
    End Function

    ' Types value into a cell as the user does: the cell becomes current, is edited and left.
    Friend Sub Type(g As DataGridView, col As Integer, row As Integer, value As String)
        g.CurrentCell = g(col, row)
        g.BeginEdit(True)
        g.EditingControl.Text = value
        g.EndEdit()
    End Sub

    Friend Function Row(g As DataGridView, r As Integer) As String
        Return String.Join("|", Enumerable.Range(0, 4).Select(Function(c) CStr(g(c, r).Value)))
    End Function

    ' Presses the dialog's own button for result (Mono's message box labels them OK, Cancel, Yes, No).
    Friend Function Answer(result As DialogResult) As Action(Of Form)
        Return Sub(f) f.Controls.OfType(Of Button)().First(Function(b) b.Text = result.ToString()).PerformClick()
    End Function

    ' The caption and, for a message box, its message (Mono's message box keeps it in a field).
    Private Function DialogText(dlg As Form) As String
        Dim field = dlg.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Return dlg.Text & "|" & If(field Is Nothing, "", CStr(field.GetValue(dlg)))
    End Function

    ' The open form of type T (a form's default instance once it has been shown; a run before a
    ' restart leaves its own hidden).
    Friend Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().First(Function(f) f.Visible)
    End Function

    ' Looked for from the tests' thread too while the program's opens forms: a look that meets a
    ' change finds nothing.
    Private Function FindForm(match As Func(Of Form, Boolean)) As Form
        Try
            For Each f As Form In Application.OpenForms
                If match(f) Then Return f
            Next
        Catch ex As InvalidOperationException
        End Try
        Return Nothing
    End Function

    Friend Function WaitFor(Of T)(probe As Func(Of T)) As T
        Dim deadline As Date = Now.AddSeconds(30)
        Do
            Dim value As T = probe()
            If value IsNot Nothing AndAlso Not value.Equals(False) Then Return value
            If Now > deadline Then Throw New TimeoutException()
            Thread.Sleep(50)
        Loop
    End Function
End Module
