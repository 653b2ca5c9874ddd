using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using APPRON70;
using Microsoft.Win32;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

// Starts the program through its entry point (Program.Main) on an STA thread and runs the steps
// there. The test host's arguments reach Form_Main_Load as a menu file: its error box is answered.
internal static class AppRunner
{
    private static Form_Main main;
    private static Thread program;
    private static Exception failed;
    internal static string StartMessage;
    private const BindingFlags Any = BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public;
    // What Form_Main's closing writes to the registry.
    internal static readonly string[] Settings = "main_s main_x main_y main_w main_h ToolBar dispflag PrintLandScape PrintTop PrintBottom PrintLeft PrintRight".Split(' ');

    internal static Form_Main Main()
    {
        if (main != null && !main.IsDisposed) return main;
        // FileDir is the base folder, which a program's has with a trailing /.
        string dir = AppDomain.CurrentDomain.BaseDirectory.TrimEnd('/') + "/";
        ((AppDomainSetup)typeof(AppDomain).GetProperty("SetupInformationNoCopy", Any).GetValue(AppDomain.CurrentDomain)).ApplicationBase = dir;
        Environment.CurrentDirectory = dir;
        // A run that was quit ends its thread before the next starts.
        program?.Join(30000);
        Thread t = program = new Thread(() =>
        {
            try { typeof(Form_Main).Assembly.EntryPoint.Invoke(null, null); }
            catch (Exception e) { failed = e; }
        }) { IsBackground = true };
        t.SetApartmentState(ApartmentState.STA);
        t.Start();
        // The program's thread opens forms while this one looks through them: a look that meets
        // a change looks again.
        Form box = WaitFor(() => { try { return Find(f => true); } catch (InvalidOperationException) { return null; } });
        StartMessage = (string)box.Invoke((Func<string>)(() => Text(box)));
        box.BeginInvoke((Action)(() => Answer(DialogResult.OK)(box)));
        main = Parameters.frm_Main;
        WaitFor(() => UI(() => Parameters.ssC.Items[1].Text != "0"));   // Form_Main_Load has ended
        // The window is drawn, as the user sees it, before the steps begin.
        UI(() => { Application.DoEvents(); main.Refresh(); });
        return main;
    }

    // Quits (the registry gets back what closing wrote) and starts again.
    internal static void Restart()
    {
        Keep(Settings, () => UI(() => { Parameters.edit_flag = false; Click("ToolStripMenuItem_Quit"); }));
        Main();
    }

    internal static T UI<T>(Func<T> work) => (T)Main().Invoke(work);
    internal static void UI(Action work) => Main().Invoke(work);

    // Runs work, answers the modal dialogs it opens in turn; returns "caption|message" lines.
    internal static string UIDialog(Action work, params Action<Form>[] answers)
    {
        IAsyncResult pending = Main().BeginInvoke(work);
        List<Form> done = new List<Form>();
        string said = "";
        foreach (Action<Form> answer in answers)
        {
            Form f = WaitFor(() => UI(() => Find(d => !done.Contains(d))));
            done.Add(f);
            said += UI(() => Text(f)) + "\n";
            Main().BeginInvoke((Action)(() => answer(f)));   // an answer may open the next dialog
        }
        if (!pending.AsyncWaitHandle.WaitOne(30000)) throw new TimeoutException(said);
        Main().EndInvoke(pending);
        return said;
    }

    // Presses the dialog's own button for r (Mono's message box labels them OK, Cancel, Yes, No).
    internal static Action<Form> Answer(DialogResult r) => f => f.Controls.OfType<Button>().First(b => b.Text == r.ToString()).PerformClick();

    // Mono's file dialog: the path into its file name box, then Open or Save.
    internal static Action<Form> AnswerFile(string path) => f =>
    {
        f.Controls.OfType<ComboBox>().First(c => c.GetType() == typeof(ComboBox) && c.DropDownStyle == ComboBoxStyle.DropDown).Text = path;
        f.Controls.OfType<Button>().First(b => b.Text == "Open" || b.Text == "Save").PerformClick();
    };

    internal static T Field<T>(object o, string name) => (T)o.GetType().GetField(name, Any).GetValue(o);
    // A disabled item takes no click, as for the user (Mono's PerformClick would run it).
    internal static void Click(string item)
    {
        ToolStripItem i = Field<ToolStripItem>(Main(), item);
        if (i.Enabled) i.PerformClick();
    }
    internal static void Raise(Control c, string on, EventArgs e) => c.GetType().GetMethod(on, Any, null, new[] { e.GetType() }, null).Invoke(c, new object[] { e });
    internal static DataGridView Grid() => (DataGridView)Parameters.tabC.SelectedTab.Controls[0];
    internal static T OpenForm<T>() where T : Form => Application.OpenForms.OfType<T>().FirstOrDefault();
    internal static string Row(DataGridView g, int r, int cols = 3) => string.Join("|", Enumerable.Range(0, cols).Select(c => g[c, r].Value));
    internal static string Status() => string.Concat(Parameters.ssC.Items.Cast<ToolStripItem>().Select(i => i.Text));

    // Typed as a user does: the cell becomes current, is edited and left.
    internal static void Type(DataGridView g, int col, int row, string value)
    {
        g.CurrentCell = g[col, row];
        g.BeginEdit(true);
        g.EditingControl.Text = value;
        g.EndEdit();
    }

    // Five empty cards (閉じる, then 献立カード追加), the first with the foods given. Each click
    // is a call of its own, as the user's are, so that the program's window catches up between
    // them (Mono's tab control paints a page that is gone otherwise).
    internal static void Fresh() => Card();
    internal static DataGridView Card(params string[] ids)
    {
        UI(() => { Parameters.edit_flag = false; Click("ToolStripMenuItem_CloseFile"); });
        for (int i = 0; i < 5; i++) UI(() => Click("ToolStripMenuItem_AddCard"));
        return UI(() =>
        {
            for (int r = 0; r < ids.Length; r++) Type(Grid(), 0, r + 1, ids[r]);
            Parameters.edit_flag = false;
            return Grid();
        });
    }

    // Runs work and puts back the values named of HKCU\Software\appron70, which the program's start makes.
    internal static void Keep(string[] names, Action work)
    {
        Main();
        RegistryKey key = Registry.CurrentUser.OpenSubKey("Software\\appron70");
        object[] old = names.Select(n => key.GetValue(n)).ToArray();
        key.Close();
        try { work(); }
        finally
        {
            using (key = Registry.CurrentUser.OpenSubKey("Software\\appron70", true))
                for (int i = 0; i < names.Length; i++)
                    if (old[i] == null) key.DeleteValue(names[i], false); else key.SetValue(names[i], old[i]);
        }
    }

    // The process that this one started with marker in its command line: its id and arguments.
    internal static (int, string[]) Child(string marker) => WaitFor(() => Directory.GetDirectories("/proc").Select(d => d.Substring(6)).Where(d => d.All(char.IsDigit)).Select(p =>
    {
        try { return File.ReadAllText("/proc/" + p + "/stat").Split(')').Last().Split(' ')[2] == System.Diagnostics.Process.GetCurrentProcess().Id + "" ? (int.Parse(p), File.ReadAllText("/proc/" + p + "/cmdline").Split('\0')) : default; }
        catch (IOException) { return default; }
    }).FirstOrDefault(c => c.Item2?.Any(a => a.Contains(marker)) == true));

    // Mono's message box keeps its text in a field.
    private static string Text(Form f) => f.Text + "|" + f.GetType().GetField("msgbox_text", Any)?.GetValue(f);
    private static Form Find(Func<Form, bool> match) => Application.OpenForms.Cast<Form>().FirstOrDefault(f => f.Modal && f.Visible && !(f is Form_Wait) && match(f));

    internal static T WaitFor<T>(Func<T> probe)
    {
        for (DateTime end = DateTime.Now.AddSeconds(30); DateTime.Now < end; Thread.Sleep(50))
        {
            T v = probe();
            if (v != null && !v.Equals(false) && !v.Equals(default(T))) return v;
        }
        throw new TimeoutException(failed?.ToString());
    }
}
