/*
 * Test helpers for the update form. They reach its private fields and handlers by reflection,
 * queue every test body onto a single STA thread, answer modal dialogs from a timer, and serve a
 * folder over local HTTP. Disposing UiFixture ends that thread.
 */
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using System.Runtime.ExceptionServices;
using System.Threading;
using System.Windows.Forms;

namespace update.Tests
{
    // Drives the updater's form as a person would: its handlers by reflection, its modal dialogs answered from a timer
    static class Driver
    {
        /// <summary>
        /// Only instance members are covered, both public and private, so static fields or methods
        /// are not found.
        /// </summary>
        const BindingFlags Any = BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic;

        public static T Get<T>(object o, string name) => (T)o.GetType().GetField(name, Any).GetValue(o);

        public static void Set(object o, string name, object value) => o.GetType().GetField(name, Any).SetValue(o, value);

        public static void Call(object o, string name)
        {
            var m = o.GetType().GetMethod(name, Any);
            // A handler that takes parameters is given (null, EventArgs.Empty) as its sender and
            // event pair. The original exception is rethrown with its stack trace kept, not the
            // reflection wrapper.
            try { m.Invoke(o, m.GetParameters().Length == 0 ? null : new object[] { null, EventArgs.Empty }); }
            catch (TargetInvocationException x) { ExceptionDispatchInfo.Capture(x.InnerException).Throw(); }
        }

        // Runs a test body on the one STA thread that every form lives on (Mono's WinForms posts async
        // completions to the first UI thread), as a WinForms program runs
        static readonly BlockingCollection<Action> Work = new BlockingCollection<Action>();
        /// <summary>
        /// Queued actions run one at a time, in the order they were added. When adding is
        /// completed, the loop ends and Application.Exit runs.
        /// </summary>
        static readonly Thread UiThread = new Thread(() =>
        {
            foreach (var a in Work.GetConsumingEnumerable()) a();
            Application.Exit();
        }) { IsBackground = true };

        static Driver()
        {
            // The apartment state must be set before Start. The static constructor runs before the
            // first use of Driver.
            UiThread.SetApartmentState(ApartmentState.STA);
            UiThread.Start();
        }

        // Ends the UI thread before the test domain unloads
        public static void Stop()
        {
            Work.CompleteAdding();
            UiThread.Join(10000);
        }

        public static void Ui(Action body)
        {
            Exception err = null;
            var done = new ManualResetEventSlim();
            // The finally always releases the waiting caller, whether the body succeeds or throws.
            Work.Add(() => { try { body(); } catch (Exception x) { err = x; } finally { done.Set(); } });
            // After a timeout the body may still be running on the UI thread.
            if (!done.Wait(60000)) throw new TimeoutException("the form did not finish");
            if (err != null) ExceptionDispatchInfo.Capture(err).Throw();
        }

        public static void Pump(Func<bool> done)
        {
            // This allows up to 1000 passes with a 10 ms sleep each, about ten seconds. It returns
            // without any error if the condition is still false.
            for (int i = 0; i < 1000 && !done(); i++) { Application.DoEvents(); Thread.Sleep(10); }
        }

        // Runs act; each modal dialog it opens is read, then answered in turn (closed when no answer is left)
        public static List<string> Dialogs(Action act, params Action<Form>[] answers)
        {
            var seen = new List<string>();
            var done = new HashSet<Form>();
            var tm = new System.Windows.Forms.Timer { Interval = 100 };
            tm.Tick += (s, e) =>
            {
                // The done set keeps a dialog that is still closing from being answered twice.
                var d = Application.OpenForms.Cast<Form>().FirstOrDefault(x => x.Modal && x.Visible && !done.Contains(x));
                if (d == null) return;
                done.Add(d);
                // Message box text is read from a private msgbox_text field. Other forms give the
                // text of all their labels joined together.
                var msg = d.GetType().GetField("msgbox_text", Any)?.GetValue(d) ?? string.Join(" ", All(d).OfType<Label>().Select(l => l.Text));
                seen.Add(d.Text + ": " + msg);
                // The nth dialog gets answers[n-1]. For example, the third dialog uses answers[2],
                // and any dialog past the last answer is cancelled.
                if (seen.Count <= answers.Length) answers[seen.Count - 1](d); else d.DialogResult = DialogResult.Cancel;
            };
            tm.Start();
            // The timer ticks only while act is pumping messages, for example inside a modal
            // dialog. Disposing it in finally stops it even if act throws.
            try { act(); } finally { tm.Dispose(); }
            return seen;
        }

        public static readonly Action<Form> Ok = d => d.DialogResult = DialogResult.OK;
        public static readonly Action<Form> Cancel = d => d.DialogResult = DialogResult.Cancel;

        /// <summary>
        /// The first TextBox in depth-first order receives the text.
        /// </summary>
        public static Action<Form> Type(string text) => d => { All(d).OfType<TextBox>().First().Text = text; Ok(d); };

        public static Action<Form> SaveAs(string file) => d =>
        {
            // The exact-type and editable tests pick the typed file name box, not subclasses or
            // drop-down lists.
            All(d).OfType<ComboBox>().First(c => c.GetType() == typeof(ComboBox) && c.DropDownStyle != ComboBoxStyle.DropDownList).Text = file;
            Click(d, "Save");
        };

        public static Action<Form> Pick(string folder) => d =>
        {
            var tree = All(d).OfType<TreeView>().First();
            // The path is set on the dialog held in the tree's parentDialog field.
            var dialog = (FolderBrowserDialog)tree.GetType().GetField("parentDialog", Any).GetValue(tree);
            dialog.SelectedPath = folder;
            Click(d, "OK");
        };

        /// <summary>
        /// Removing "&amp;" lets mnemonic captions such as "&amp;Save" match.
        /// </summary>
        static void Click(Form d, string text) => All(d).OfType<Button>().First(b => b.Text.Replace("&", "") == text).PerformClick();

        /// <summary>
        /// Each control is listed before its children, recursively.
        /// </summary>
        static IEnumerable<Control> All(Control c) => c.Controls.Cast<Control>().SelectMany(k => new[] { k }.Concat(All(k)));
    }

    public sealed class UiFixture : IDisposable
    {
        public void Dispose() => Driver.Stop();
    }

    // A web folder on 127.0.0.1 that serves the files of one folder
    sealed class Web : IDisposable
    {
        readonly HttpListener http = new HttpListener();
        public readonly string Url;

        public Web(string root)
        {
            // Port 0 lets the system pick a free port. The port number is then reused for the
            // HttpListener prefix.
            var l = new TcpListener(IPAddress.Loopback, 0);
            l.Start();
            Url = "http://127.0.0.1:" + ((IPEndPoint)l.LocalEndpoint).Port + "/";
            l.Stop();
            http.Prefixes.Add(Url);
            http.Start();
            new Thread(() =>
            {
                try
                {
                    while (true)
                    {
                        // Once Dispose closes the listener, this call throws and the loop ends.
                        var c = http.GetContext();
                        // The request path is taken relative to root, and a missing file gets a
                        // 404.
                        var file = Path.Combine(root, c.Request.Url.AbsolutePath.TrimStart('/'));
                        if (File.Exists(file))
                        {
                            var b = File.ReadAllBytes(file);
                            c.Response.ContentLength64 = b.Length;
                            c.Response.OutputStream.Write(b, 0, b.Length);
                        }
                        else c.Response.StatusCode = 404;
                        c.Response.Close();
                    }
                }
                catch (Exception) { } // closed
            }) { IsBackground = true }.Start();
        }

        public void Dispose() => http.Close();
    }
}
