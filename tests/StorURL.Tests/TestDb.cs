using System;
using System.ComponentModel;
using System.Data.SQLite;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

// The forms share Mono's one X connection: one test at a time.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace StorURL.Tests
{
    /// <summary>
    /// A profile and a database in a temp folder, a StorURLForm opened on them without prompts,
    /// the form's private members, and answers to the dialogs the form opens.
    /// </summary>
    public static class TestDb
    {
        public const BindingFlags Any = BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance | BindingFlags.Static;

        /// <summary>
        /// A fresh folder that is the home and the application data folder from now on, so that
        /// settings.xml, recent.xml and the default database of the form go there.
        /// </summary>
        public static string NewProfile()
        {
            string home = Path.Combine(Path.GetTempPath(), "storurl-tests", Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(home);
            Environment.SetEnvironmentVariable("HOME", home);
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(home, ".config"));
            return home;
        }

        /// <summary>
        /// A new database made by the form's CreateNewDatabase: the tables, the Default category with
        /// the sample bookmark, and the database options.
        /// </summary>
        public static string NewFile()
        {
            string file = Path.Combine(NewProfile(), "test.sudb");
            using (StorURLForm f = Open(Path.Combine(Path.GetDirectoryName(file), "scratch.sudb")))
            {
                Call(f, "CreateNewDatabase", file);
                Call(f, "CloseDatabase");
            }
            return file;
        }

        /// <summary>
        /// The form as Program.Main makes it, started with --database on the file (a new one from
        /// NewFile when none is given) in a new profile; more arguments follow.
        /// </summary>
        public static StorURLForm Open(string file = null, params string[] args)
        {
            if (file == null) { file = NewFile(); }
            if (!File.Exists(file)) { SQLiteConnection.CreateFile(file); }
            NewProfile();
            return Started(new StorURLForm(new[] { "--database", file }.Concat(args).ToArray()));
        }

        /// <summary>
        /// Waits until the splash screen, which closes on its own thread a little after the start,
        /// is gone: Mono's forms are not safe to use while another thread closes one. The form's later
        /// background workers report back on this thread, as on the program's.
        /// </summary>
        public static StorURLForm Started(StorURLForm f)
        {
            System.Threading.SynchronizationContext.SetSynchronizationContext(new WindowsFormsSynchronizationContext());
            BackgroundWorker splash = Get<BackgroundWorker>(f, "SplashWorker");
            WaitFor(() => splash == null || !splash.IsBusy);
            return f;
        }

        public static T Get<T>(object o, string name)
        {
            FieldInfo field = o.GetType().GetField(name, Any);
            if (field != null) { return (T)field.GetValue(o); }
            return (T)o.GetType().GetProperty(name, Any).GetValue(o, null);
        }

        public static void Set(object o, string name, object value)
        {
            o.GetType().GetField(name, Any).SetValue(o, value);
        }

        /// <summary>
        /// Calls a private method of the form, e.g. a menu handler or LoadDatabase.
        /// </summary>
        public static object Call(object o, string name, params object[] args)
        {
            MethodInfo method = o.GetType().GetMethods(Any).First(m => m.Name == name && m.GetParameters().Length == args.Length);
            try
            {
                return method.Invoke(o, args);
            }
            catch (TargetInvocationException e)
            {
                throw e.InnerException;
            }
        }

        /// <summary>
        /// Clicks a menu item or toolbar button of the form, by its field name.
        /// </summary>
        public static void Click(StorURLForm f, string item)
        {
            Get<ToolStripItem>(f, item).PerformClick();
        }

        /// <summary>
        /// Runs a command on the open database of the form; a scalar query gives its value.
        /// </summary>
        public static object Sql(StorURLForm f, string sql, params object[] values)
        {
            SQLiteCommand command = new SQLiteCommand(sql, Get<SQLiteConnection>(f, "connection"));
            for (int i = 0; i < values.Length; i++)
            {
                command.Parameters.Add(new SQLiteParameter("@" + i, values[i]));
            }
            return command.ExecuteScalar();
        }

        /// <summary>
        /// Selects the tree node with this text, at any depth, as a click would.
        /// </summary>
        public static TreeNode Select(StorURLForm f, string text)
        {
            TreeView tv = Get<TreeView>(f, "tvMain");
            TreeNode node = Find(tv.Nodes, text);
            tv.SelectedNode = node;
            return node;
        }

        private static TreeNode Find(TreeNodeCollection nodes, string text)
        {
            foreach (TreeNode node in nodes)
            {
                if (node.Text == text) { return node; }
                TreeNode found = Find(node.Nodes, text);
                if (found != null) { return found; }
            }
            return null;
        }

        /// <summary>
        /// Runs act on the first visible form that pick accepts, once it shows: the way to answer
        /// a modal dialog before the call that opens it. Call it before that call.
        /// </summary>
        public static void OnForm(Func<Form, bool> pick, Action<Form> act)
        {
            Timer timer = new Timer() { Interval = 50 };
            timer.Tick += delegate
            {
                Form form = Application.OpenForms.Cast<Form>().FirstOrDefault(x => x.Visible && pick(x));
                if (form == null) { return; }
                timer.Dispose();
                act(form);
            };
            timer.Start();
        }

        public static void OnForm<T>(Action<T> act) where T : Form
        {
            OnForm(x => x is T, x => act((T)x));
        }

        /// <summary>
        /// Answers the next message box; seen gets its title and text.
        /// </summary>
        public static void AnswerMessage(DialogResult result, Action<string> seen = null)
        {
            OnForm(x => x.GetType().Name == "MessageBoxForm", m =>
            {
                if (seen != null) { seen(m.Text + ": " + m.GetType().GetField("msgbox_text", Any).GetValue(m)); }
                m.DialogResult = result;
            });
        }

        /// <summary>
        /// Answers the next open or save file dialog with this file.
        /// </summary>
        public static void AnswerFileDialog(string file)
        {
            OnForm(x => x.GetType().Name == "DialogForm", d =>
            {
                d.Controls.OfType<ComboBox>().First(c => c.GetType() == typeof(ComboBox) && c.DropDownStyle == ComboBoxStyle.DropDown).Text = file;
                ((Button)d.AcceptButton).PerformClick();
            });
        }

        /// <summary>
        /// Pumps messages until done says so, for at most the given seconds.
        /// </summary>
        public static bool WaitFor(Func<bool> done, int seconds = 20)
        {
            Stopwatch watch = Stopwatch.StartNew();
            while (!done() && watch.Elapsed.TotalSeconds < seconds)
            {
                Application.DoEvents();
                System.Threading.Thread.Sleep(20);
            }
            return done();
        }

        /// <summary>
        /// Starts the stand-in of the outside services (stubs/ServiceStub) on a free port with its data
        /// in dataFolder, as the proxy of every web request.
        /// </summary>
        public static Process StartStub(string dataFolder)
        {
            TcpListener l = new TcpListener(IPAddress.Loopback, 0);
            l.Start();
            int port = ((IPEndPoint)l.LocalEndpoint).Port;
            l.Stop();
            string exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ServiceStub.exe");
            ProcessStartInfo psi = new ProcessStartInfo("mono", string.Format("\"{0}\" {1} \"{2}\"", exe, port, dataFolder));
            psi.UseShellExecute = false;
            psi.RedirectStandardOutput = true;
            Process p = Process.Start(psi);
            p.StandardOutput.ReadLine();
            WebRequest.DefaultWebProxy = new WebProxy("127.0.0.1", port);
            return p;
        }

        public static void StopStub(Process p)
        {
            WebRequest.DefaultWebProxy = null;
            p.Kill();
            p.Dispose();
        }
    }
}
