Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program once through its own entry point (My.MyApplication: splash screen, then
''' mainfrm) on a thread of its own, and runs the tests' steps on that thread, where the forms'
''' default instances live.
''' </summary>
Friend Module AppRunner
    Private main As appron.mainfrm

    Friend Function MainForm() As appron.mainfrm
        If main Is Nothing Then
            Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
            Dim t As New Thread(Sub() GetType(appron.mainfrm).Assembly.EntryPoint.Invoke(Nothing, New Object() {New String() {}}))
            t.SetApartmentState(ApartmentState.STA)
            t.IsBackground = True
            t.Start()
            ' The splash screen goes once the main form has loaded.
            main = WaitFor(Function() FindForm(Function(f) TypeOf f Is appron.mainfrm AndAlso f.Visible))
            WaitFor(Function() FindForm(Function(f) TypeOf f Is appron.splashfrm AndAlso f.Visible) Is Nothing)
        End If
        Return main
    End Function

    Friend Function UI(Of T)(work As Func(Of T)) As T
        Return CType(MainForm().Invoke(work), T)
    End Function

    Friend Sub UI(work As Action)
        MainForm().Invoke(work)
    End Sub

    ''' <summary>
    ''' Runs work, which opens a modal dialog, answers that dialog with answer, and returns the
    ''' dialog's caption and message.
    ''' </summary>
    Friend Function UIDialog(work As Action, answer As Action(Of Form)) As String
        Dim pending As IAsyncResult = MainForm().BeginInvoke(work)
        Dim dlg As Form = WaitFor(Function() UI(Function() FindForm(Function(f) f.Modal AndAlso f.Visible)))
        Dim text As String = UI(Function() DialogText(dlg))
        UI(Sub() answer(dlg))
        MainForm().EndInvoke(pending)
        Return text
    End Function

    Friend Function Answer(result As DialogResult) As Action(Of Form)
        Return Sub(f) f.DialogResult = result
    End Function

    ' The caption and, for a message box, its message (Mono's message box keeps it in a field).
    Private Function DialogText(dlg As Form) As String
        Dim field = dlg.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Return dlg.Text & "|" & If(field Is Nothing, "", CStr(field.GetValue(dlg)))
    End Function

    Private Function FindForm(match As Func(Of Form, Boolean)) As Form
        For Each f As Form In Application.OpenForms
            If match(f) Then Return f
        Next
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
