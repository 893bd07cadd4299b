using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using CALLAVIA;
using LORRALOR.COMMON;
using Microsoft.Win32;
using Xunit;

namespace CallaVia.Tests
{
    /// <summary>
    /// The user's CallaVia settings (HKCU\SOFTWARE\LORRALOR2) put aside while the window tests run,
    /// and put back after them. Each window starts from the program's own defaults, as stored by
    /// PutSysInfo and PutAppInfo before any test changed them.
    /// </summary>
    public sealed class SavedSettings : IDisposable
    {
        const string Key = @"SOFTWARE\LORRALOR2";
        readonly Settings user;
        static Settings defaults;

        public SavedSettings()
        {
            user = Settings.Read(Key);
            Registry.CurrentUser.DeleteSubKeyTree(Key, false);
            CClsSysInfo.PutSysInfo();
            XClsAppInfo.PutAppInfo();
            defaults = Settings.Read(Key);
        }

        /// <summary>Puts the defaults back in the registry, then reads them as Program does.</summary>
        public static void Reset()
        {
            Registry.CurrentUser.DeleteSubKeyTree(Key, false);
            defaults.Write(Key);
            CClsPath.GetPath();
            CClsSysInfo.GetSysInfo();
            XClsAppInfo.GetAppInfo();
            CClsCaption.Init(CClsSysInfo.Language);
        }

        public void Dispose()
        {
            Registry.CurrentUser.DeleteSubKeyTree(Key, false);
            if (user != null)
            {
                user.Write(Key);
            }
        }

        sealed class Settings
        {
            readonly Dictionary<string, object> values = new Dictionary<string, object>();
            readonly Dictionary<string, Settings> keys = new Dictionary<string, Settings>();

            public static Settings Read(string path)
            {
                using (RegistryKey key = Registry.CurrentUser.OpenSubKey(path))
                {
                    if (key == null)
                    {
                        return null;
                    }
                    Settings s = new Settings();
                    foreach (string name in key.GetValueNames())
                    {
                        s.values[name] = key.GetValue(name);
                    }
                    foreach (string name in key.GetSubKeyNames())
                    {
                        s.keys[name] = Read(path + "\\" + name);
                    }
                    return s;
                }
            }

            public void Write(string path)
            {
                using (RegistryKey key = Registry.CurrentUser.CreateSubKey(path))
                {
                    foreach (KeyValuePair<string, object> v in values)
                    {
                        key.SetValue(v.Key, v.Value);
                    }
                }
                foreach (KeyValuePair<string, Settings> k in keys)
                {
                    k.Value.Write(path + "\\" + k.Key);
                }
            }
        }
    }

    [CollectionDefinition("Window")]
    public class WindowCollection : ICollectionFixture<SavedSettings>
    {
    }

    /// <summary>
    /// CallaVia's main window joined as Program joins it, under the test run's display, over the
    /// files of a temporary folder. The modal dialogs that a menu opens get the answers given to
    /// Menu, in order; any other dialog is cancelled and fails the test.
    /// </summary>
    public sealed class Window : IDisposable
    {
        public readonly CallaViaRun Files = new CallaViaRun();
        public XFrmMain Main;
        readonly Queue<Action<Form>> answers = new Queue<Action<Form>>();
        readonly List<string> unexpected = new List<string>();
        readonly Timer timer = new Timer();
        Form answered;

        public Window()
        {
            SavedSettings.Reset();
            MultiRecog.HandsCharacterInitialize();
            Application.ThreadException += Failed;
            timer.Interval = 50;
            timer.Tick += Answer;
            timer.Start();
        }

        /// <summary>Shows the main window started with these arguments.</summary>
        public void Start(params string[] args)
        {
            Main = new XFrmMain(args);
            Arguments arguments = new Arguments();
            arguments.ParseArgument(args);
            Main.Arguments = arguments;
            Main.Show();
            Pump();
        }

        /// <summary>Performs a menu item of the main window; the dialogs it opens get the answers.</summary>
        public void Menu(string name, params Action<Form>[] dialogs)
        {
            Perform(() => Item(Main.MainMenuStrip.Items, name).PerformClick(), dialogs);
        }

        /// <summary>Runs an action of the user's; the dialogs it opens get the answers.</summary>
        public void Perform(Action action, params Action<Form>[] dialogs)
        {
            foreach (Action<Form> d in dialogs)
            {
                answers.Enqueue(d);
            }
            action();
            Pump();
            Assert.Empty(unexpected);
            Assert.True(answers.Count == 0, answers.Count + " dialog(s) did not open");
        }

        public static Action<Form> Press(DialogResult result)
        {
            return f =>
            {
                Button b = All<Button>(f).FirstOrDefault(x => x.DialogResult == result && x.Visible);
                if (b != null)
                {
                    b.PerformClick();
                }
                else
                {
                    f.DialogResult = result;
                }
            };
        }

        /// <summary>In a file dialog, goes to the folder of the paths (if they have one), types their names (several in
        /// quotes) and presses Open/Save.</summary>
        public static Action<Form> Choose(params string[] paths)
        {
            return f =>
            {
                ComboBox name = All<ComboBox>(f).First(c => c.DropDownStyle == ComboBoxStyle.DropDown);
                if (Path.IsPathRooted(paths[0]))
                {
                    name.Text = Path.GetDirectoryName(paths[0]);
                    ((Button)f.AcceptButton).PerformClick();
                }
                name.Text = paths.Length == 1 ? Path.GetFileName(paths[0]) : "\"" + string.Join("\" \"", paths.Select(Path.GetFileName)) + "\"";
                ((Button)f.AcceptButton).PerformClick();
            };
        }

        public T Child<T>() where T : Form
        {
            return Main.MdiChildren.OfType<T>().Single();
        }

        public static T Find<T>(Control parent, string name) where T : Control
        {
            return (T)parent.Controls.Find(name, true).Single();
        }

        public static ToolStripMenuItem Item(ToolStripItemCollection items, string name)
        {
            foreach (ToolStripItem i in items)
            {
                ToolStripMenuItem m = i as ToolStripMenuItem;
                if (i.Name == name)
                {
                    return m;
                }
                ToolStripMenuItem found = m == null ? null : Item(m.DropDownItems, name);
                if (found != null)
                {
                    return found;
                }
            }
            return null;
        }

        public static IEnumerable<T> All<T>(Control parent) where T : Control
        {
            foreach (Control c in parent.Controls)
            {
                if (c is T)
                {
                    yield return (T)c;
                }
                foreach (T inner in All<T>(c))
                {
                    yield return inner;
                }
            }
        }

        /// <summary>Raises a control's event the way its own input handling does (its protected On... method).</summary>
        public void Raise(Control control, string onEvent, EventArgs e, params Action<Form>[] dialogs)
        {
            Perform(() => control.GetType().GetMethod(onEvent, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public,
                null, new[] { e.GetType() }, null).Invoke(control, new object[] { e }), dialogs);
        }

        /// <summary>A mouse click at a point of the control: button down, up, then the click.</summary>
        public void Click(Control control, MouseButtons button, int x, int y, params Action<Form>[] dialogs)
        {
            Raise(control, "OnMouseDown", new MouseEventArgs(button, 1, x, y, 0));
            Raise(control, "OnMouseUp", new MouseEventArgs(button, 1, x, y, 0));
            Raise(control, "OnMouseClick", new MouseEventArgs(button, 1, x, y, 0), dialogs);
        }

        public static void Pump()
        {
            for (int i = 0; i < 10; i++)
            {
                Application.DoEvents();
                System.Threading.Thread.Sleep(10);
            }
        }

        // An exception in an event handler, which the message loop would only print.
        void Failed(object sender, System.Threading.ThreadExceptionEventArgs e)
        {
            unexpected.Add(e.Exception.ToString());
        }

        void Answer(object sender, EventArgs e)
        {
            // A file dialog's form is shown again for the next question: it is new once it was hidden.
            if (answered != null && !answered.Visible)
            {
                answered = null;
            }
            Form dialog = Application.OpenForms.Cast<Form>().LastOrDefault(f => f.Modal && f.Visible && f != answered);
            if (dialog == null)
            {
                return;
            }
            answered = dialog;
            if (answers.Count > 0)
            {
                // Later, so that a dialog opened by the answer gets its own.
                dialog.BeginInvoke(answers.Dequeue(), dialog);
            }
            else
            {
                // Mono's message box draws its text itself.
                FieldInfo message = dialog.GetType().GetField("msgbox_text", BindingFlags.Instance | BindingFlags.NonPublic);
                unexpected.Add(dialog.Text + ": " + (message != null ? message.GetValue(dialog) : string.Join(" ", All<Control>(dialog).Select(c => c.Text))));
                dialog.DialogResult = DialogResult.Cancel;
            }
        }

        public void Dispose()
        {
            if (Main != null && !Main.IsDisposed)
            {
                answers.Clear();
                Main.Dispose();
            }
            timer.Dispose();
            Application.ThreadException -= Failed;
            MultiRecog.HandsCharacterClose();
            Pump();
            Files.Dispose();
        }
    }
}
