using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Runtime.ExceptionServices;
using System.Threading;
using System.Windows.Forms;

namespace MelriVio.Tests
{
    /// <summary>The one UI thread of the tests: a message loop that runs each test body.</summary>
    public static class Ui
    {
        static Control invoker;

        /// <summary>Runs body on the UI thread, in the caller's culture; its exception, or one thrown in a dialog handler, is rethrown here.</summary>
        public static void Run(Action body, int timeoutSeconds = 120)
        {
            Start();
            Exception error = null;
            var done = new ManualResetEvent(false);
            var culture = Thread.CurrentThread.CurrentCulture;
            // Without a flowing context, the user a body or dialog logs on stays on the UI thread.
            using (ExecutionContext.SuppressFlow())
                invoker.BeginInvoke((MethodInvoker)delegate
                {
                    Thread.CurrentThread.CurrentCulture = culture;
                    try { body(); } catch (Exception ex) { error = ex; } finally { Dialogs.DisposeClosed(); done.Set(); }
                });
            if (!done.WaitOne(timeoutSeconds * 1000))
                throw new TimeoutException("The UI thread did not finish; windows shown: " + string.Join(", ", Dialogs.Shown));
            error = error ?? Dialogs.TakeError();
            if (error != null) ExceptionDispatchInfo.Capture(error).Throw();
        }

        static void Start()
        {
            if (invoker != null) return;
            var ready = new ManualResetEvent(false);
            var thread = new Thread(() =>
            {
                invoker = new Control();
                invoker.CreateControl();
                var timer = new System.Windows.Forms.Timer { Interval = 50 };
                timer.Tick += delegate { Dialogs.Poll(); };
                timer.Start();
                Application.ThreadException += (s, e) => Dialogs.Fail(e.Exception);
                ready.Set();
                Application.Run();
            }) { IsBackground = true, Name = "UI" };
            thread.SetApartmentState(ApartmentState.STA);
            thread.Start();
            ready.WaitOne();
        }
    }

    /// <summary>
    /// Answers modal windows (message boxes and ShowDialog forms) in the order queued. A window with no
    /// matching answer is closed with Cancel; every window is recorded in Shown, message texts in Messages.
    /// </summary>
    public static class Dialogs
    {
        static readonly Queue<KeyValuePair<Type, Action<Form>>> answers = new Queue<KeyValuePair<Type, Action<Form>>>();
        static readonly HashSet<Form> seen = new HashSet<Form>();
        static readonly List<Form> closed = new List<Form>();
        static Exception error;
        public static readonly List<string> Messages = new List<string>();
        public static readonly List<string> Shown = new List<string>();

        public static void Answer(DialogResult result)
        {
            lock (answers) answers.Enqueue(new KeyValuePair<Type, Action<Form>>(typeof(Form), f => f.DialogResult = result));
        }

        public static void Handle<TForm>(Action<TForm> handler) where TForm : Form
        {
            lock (answers) answers.Enqueue(new KeyValuePair<Type, Action<Form>>(typeof(TForm), f => handler((TForm)f)));
        }

        /// <summary>Clears the queue and the records.</summary>
        public static void Reset()
        {
            lock (answers) { answers.Clear(); Messages.Clear(); Shown.Clear(); error = null; }
        }

        // Closed modal windows are disposed here at the end of a body: Mono's finalizer would dispose them later and can
        // fail on a window they belong to, which ends the test run.
        internal static void DisposeClosed()
        {
            foreach (var form in closed) form.Dispose();
            closed.Clear();
        }

        internal static void Fail(Exception ex)
        {
            lock (answers) error = error ?? ex;
        }

        internal static Exception TakeError()
        {
            lock (answers) { var e = error; error = null; return e; }
        }

        internal static void Poll()
        {
            foreach (Form form in Application.OpenForms.Cast<Form>().ToList())
            {
                if (!form.Modal || !form.Visible || !seen.Add(form)) continue;
                form.FormClosed += delegate { seen.Remove(form); closed.Add(form); };
                // The answer runs from the message queue, so a window it opens is polled in turn.
                using (ExecutionContext.SuppressFlow())
                    form.BeginInvoke((MethodInvoker)delegate { Answer(form); });
            }
        }

        static void Answer(Form form)
        {
            var field = form.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance);
            Action<Form> action = null;
            lock (answers)
            {
                Shown.Add(form.GetType().Name + ": " + form.Text);
                if (field != null) Messages.Add((string)field.GetValue(form));
                if (answers.Count > 0 && answers.Peek().Key.IsInstanceOfType(form)) action = answers.Dequeue().Value;
            }
            try
            {
                if (action != null) action(form);
            }
            catch (Exception ex)
            {
                Fail(ex);
            }
            if (form.Visible && form.DialogResult == DialogResult.None) form.DialogResult = DialogResult.Cancel;
        }
    }
}
