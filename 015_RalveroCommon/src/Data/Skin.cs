using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.Linq;
using System.Runtime.ExceptionServices;
using System.Threading;
using System.Threading.Tasks;
using System.Windows.Forms;
using Ralvero.Common.UI;

namespace Ralvero.Common.Data
{
    /// <summary>Handed to a Skin.Log body: lines added here are logged with the title.</summary>
    public class SkinLogArgs
    {
        internal SkinLogArgs(string title) { Title = title; }

        public string Title { get; }

        public void AddLog(string msg) => Data.Log.Add(Title, msg, false);
    }

    /// <summary>Handed to a progress body: the text shown.</summary>
    public class SkinProgressArgs
    {
        internal SkinProgressArgs(string message) { Message = message; }

        public string Message { get; set; }
    }

    /// <summary>Handed to a cancelable progress body: the text shown, and whether Cancel was pressed.</summary>
    public class SkinCancelableProgressArgs : ICancellationPending
    {
        internal SkinCancelableProgressArgs(string message) { Message = message; }

        string _Message;

        /// <summary>The text the progress window shows; the body may change it while it runs.</summary>
        public string Message { get => _Message; set { _Message = value; Changed?.Invoke(); } }

        /// <summary>Set by the progress window of another thread: redraws the text before the setter goes on.</summary>
        internal System.Action Changed;

        public bool CancellationPending { get; internal set; }

        public bool cancellationPending => CancellationPending;

        public void Cancel() => CancellationPending = true;

        /// <summary>How far the work is (0 to 100, shown after the message).</summary>
        public double Percentage { get; private set; } = -1;

        public void SetPercentage(double percent) { Percentage = percent; Changed?.Invoke(); }
    }

    /// <summary>
    /// 処理の外枠: progress windows, error handling, logging and locking around a piece of work.
    /// </summary>
    public static class Skin
    {
        #region Progress

        static int _ProgressDisableCount;

        /// <summary>True while a message box or the like asks progress windows to stay hidden.</summary>
        internal static bool ProgressDisabled => Volatile.Read(ref _ProgressDisableCount) > 0;

        /// <summary>
        /// A progress window is shown when the program has a window open. For cancelable work on the UI thread it runs on a
        /// thread of its own, so it takes the Cancel click while the work keeps the calling thread busy.
        /// </summary>
        static bool CanShowWindow => Application.OpenForms.Count > 0 && ProgressDisabled.Not();

        /// <summary>Runs the work on this thread, showing the message in a small window meanwhile.</summary>
        public static void Progress(string msg, Action action) => Progress(msg, () => { action(); return true; });

        public static void Progress(string msg, Action<SkinProgressArgs> action, int showDelayMsec = 0)
            => RunProgress(msg, null, showDelayMsec, () => { action(new SkinProgressArgs(msg)); return true; });

        public static T Progress<T>(string msg, Func<SkinProgressArgs, T> func)
            => Progress(msg, () => func(new SkinProgressArgs(msg)));

        public static T Progress<T>(string msg, Func<T> func) => RunProgress(msg, null, 0, () => func());

        /// <summary>Hides progress windows while the action runs (a modal box shows over them).</summary>
        public static void ProgressDisable(Action action)
        {
            Interlocked.Increment(ref _ProgressDisableCount);
            try { action(); }
            finally { Interlocked.Decrement(ref _ProgressDisableCount); }
        }

        /// <summary>
        /// Runs the work on this thread under a window with a Cancel button; Cancel sets
        /// CancellationPending, and the call returns when the work ends.
        /// </summary>
        public static void CancelableProgress(string msg, Action<SkinCancelableProgressArgs> action)
            => CancelableProgress(msg, 0, action);

        public static void CancelableProgress(string msg, int showDelayMsec, Action<SkinCancelableProgressArgs> action)
        {
            var args = new SkinCancelableProgressArgs(msg);
            RunProgress(msg, args, showDelayMsec, () => { action(args); return true; });
        }

        public static T CancelableProgress<T>(string msg, Func<SkinCancelableProgressArgs, T> func)
        {
            var args = new SkinCancelableProgressArgs(msg);
            return RunProgress(msg, args, 0, () => func(args));
        }

        /// <summary>
        /// As CancelableProgress, but the work runs on a worker thread while this thread waits in the
        /// window (which handles its messages; the UI thread's window when this is another thread); Cancel returns at once
        /// (with the type's default) and leaves the work running.
        /// </summary>
        public static void ForcedCancelableProgress(string msg, Action<SkinCancelableProgressArgs> action)
            => ForcedCancelableProgress(msg, x => { action(x); return true; });

        public static T ForcedCancelableProgress<T>(string msg, Func<SkinCancelableProgressArgs, T> func)
        {
            var args = new SkinCancelableProgressArgs(msg);
            if (CanShowWindow.Not()) { return func(args); }

            var task = Task.Run(() => func(args));
            if (SkinProgressWindow.UiOfOtherThread() != null)
            {
                // A window of a worker would draw beside the UI thread's (Mono's X11 and GDI+ take one thread at a time).
                using (new SkinProgressWindow(msg, args, 0)) { SpinWait.SpinUntil(() => task.IsCompleted || args.CancellationPending); }
            }
            else
            {
                using (var form = new SkinProgressForm(msg, args, () => task.IsCompleted || args.CancellationPending))
                {
                    form.ShowDialog();
                }
            }

            if (task.IsCompleted.Not())
            {
                // The work goes on by itself; its failure is only logged.
                task.ContinueWith(t => Data.Log.Add(t.Exception), TaskContinuationOptions.OnlyOnFaulted);
                return default;
            }
            return Wait(task);
        }

        static T RunProgress<T>(string msg, SkinCancelableProgressArgs args, int showDelayMsec, Func<T> func)
        {
            if (CanShowWindow.Not()) { return func(); }

            using (new SkinProgressWindow(msg, args, showDelayMsec))
            {
                return func();
            }
        }

        static T Wait<T>(Task<T> task)
        {
            try
            {
                return task.Result;
            }
            catch (AggregateException ex) when (ex.InnerExceptions.Count == 1)
            {
                ExceptionDispatchInfo.Capture(ex.InnerException).Throw();
                throw;
            }
        }

        #endregion

        #region Async

        public static Task Async(Action action) => Task.Run(() => Run(action));

        public static Task<T> Async<T>(Func<T> func) => Task.Run(() => Run(func));

        static void Run(Action action)
        {
            try { action(); }
            catch (Exception ex) { Data.Log.Add(ex); throw; }
        }

        static T Run<T>(Func<T> func)
        {
            try { return func(); }
            catch (Exception ex) { Data.Log.Add(ex); throw; }
        }

        #endregion

        #region Exception

        /// <summary>Runs the work; an error is logged and shown in a message box (a cancel is silent). True when no error.</summary>
        public static bool ExceptionMsg(Action action)
        {
            try
            {
                action();
                return true;
            }
            catch (Exception ex)
            {
                if (Err.Common.IsCancel(ex)) { return false; }
                Err.Common.SetErr(ex);
                ShowErr(ex);
                return false;
            }
        }

        internal static void ShowErr(Exception ex)
        {
            var inner = ex;
            while (inner is AggregateException ae && ae.InnerExceptions.Count == 1) { inner = ae.InnerException; }
            MsgBox.Show(inner.Message, null, MsgBoxButtons.OK, MessageBoxIcon.Error);
        }

        /// <summary>Runs the work; an error is logged and kept as the last error. True when no error.</summary>
        public static bool ExceptionResult(Action action)
        {
            try
            {
                action();
                return true;
            }
            catch (Exception ex)
            {
                if (Err.Common.IsCancel(ex).Not()) { Err.Common.SetErr(ex); }
                return false;
            }
        }

        /// <summary>As ExceptionResult(action), with the title logged beside an error.</summary>
        public static bool ExceptionResult(string title, Action action)
        {
            try
            {
                action();
                return true;
            }
            catch (Exception ex)
            {
                if (Err.Common.IsCancel(ex).Not())
                {
                    Data.Log.Add(title, ex);
                    Err.Common.SetErr(ex);
                }
                return false;
            }
        }

        /// <summary>Runs the work; IsSuccess tells whether it ran without error, Value holds its result.</summary>
        public static ExceptionResult<T> ExceptionResult<T>(Func<T> func)
        {
            try
            {
                return new ExceptionResult<T>(func(), null);
            }
            catch (Exception ex)
            {
                if (Err.Common.IsCancel(ex).Not()) { Err.Common.SetErr(ex); }
                return new ExceptionResult<T>(default, ex);
            }
        }

        /// <summary>The work's result, or defaultValue when it fails (the error is kept as the last one).</summary>
        public static T ExceptionResult<T>(Func<T> func, T defaultValue)
        {
            var r = ExceptionResult(func);
            return r.IsSuccess ? r.Value : defaultValue;
        }

        /// <summary>Runs the work and ignores any error.</summary>
        public static void ExceptionIgnore(Action action)
        {
            try { action(); }
            catch (Exception) { }
        }

        /// <summary>Returns the value, or the type's default when the work fails.</summary>
        public static T ExceptionIgnore<T>(Func<T> func)
        {
            try { return func(); }
            catch (Exception) { return default; }
        }

        /// <summary>Runs the work; an error is only logged.</summary>
        public static void ExceptionLog(Action action)
        {
            try { action(); }
            catch (Exception ex) { Data.Log.Add(ex); }
        }

        /// <summary>Tries the work up to count times; the last failure is thrown.</summary>
        public static void Retry(int count, Action action)
        {
            for (int i = 1; ; i++)
            {
                try
                {
                    action();
                    return;
                }
                catch (Exception ex) when (i < count && Err.Common.IsCancel(ex).Not())
                {
                    Data.Log.Add("Retry " + i, ex);
                }
            }
        }

        #endregion

        #region Log

        /// <summary>Logs the start, the end and the time taken of a piece of work.</summary>
        public static void Log(string title, Action action) => Log(title, "", () => { action(); return true; });

        public static void Log(string title, Action<SkinLogArgs> action, int unused = 0)
            => Log(title, "", () => { action(new SkinLogArgs(title)); return true; });

        public static void Log(string title, string msg, Action action) => Log(title, msg, () => { action(); return true; });

        public static T Log<T>(string title, Func<T> func) => Log(title, "", func);

        public static T Log<T>(string title, string msg, Func<T> func)
        {
            var sw = Stopwatch.StartNew();
            Data.Log.Add(title, "Start " + msg, false);
            try
            {
                var ret = func();
                Data.Log.Add(title, $"End {sw.ElapsedMilliseconds}ms", false);
                return ret;
            }
            catch (Exception ex)
            {
                Data.Log.Add(title, $"Error {sw.ElapsedMilliseconds}ms {ex.Message}", false);
                throw;
            }
        }

        #endregion

        #region Lock

        static readonly Dictionary<object, object> _Locks = new Dictionary<object, object>();

        /// <summary>Runs the work unless another thread is running work under the same key. True when it ran.</summary>
        public static bool TryLock(object key, Action action)
        {
            object lockObj;
            lock (_Locks)
            {
                if (_Locks.TryGetValue(key, out lockObj).Not())
                {
                    lockObj = key is string ? new object() : key;
                    _Locks.Add(key, lockObj);
                }
            }

            if (System.Threading.Monitor.TryEnter(lockObj).Not()) { return false; }
            try
            {
                action();
                return true;
            }
            finally
            {
                System.Threading.Monitor.Exit(lockObj);
            }
        }

        #endregion

        /// <summary>Runs the work with a DisposableManager whose items are disposed afterwards.</summary>
        public static void Dispose(Action<DisposableManager> action)
        {
            using (var dis = new DisposableManager())
            {
                action(dis);
            }
        }
    }

    /// <summary>
    /// Shows the progress window from showDelayMsec on, until disposed: on a thread of its own while cancelable work keeps
    /// the UI thread busy, else on the UI thread (a message loop on another thread shares Mono's one X connection and takes the
    /// events the UI thread waits for as it scrolls: the viewer hung). Dispose closes it and waits for its thread.
    /// </summary>
    internal sealed class SkinProgressWindow : IDisposable
    {
        readonly ManualResetEventSlim _Done = new ManualResetEventSlim();
        readonly Thread _Thread;
        readonly SkinProgressForm _Form;

        public SkinProgressWindow(string msg, SkinCancelableProgressArgs args, int showDelayMsec)
        {
            var ui = UiOfOtherThread();
            if (ui == null && args == null)
            {
                // Without a Cancel button this thread shows the window before the work, at once (no caller gives a delay; Mono paints it after): GDI+ under Mono draws
                // on one thread at a time, and a window of its own thread drawing beside the work crashed the program now and then.
                _Form = new SkinProgressForm(msg, null, () => _Done.IsSet);
                _Form.Show();
                _Form.Refresh();
                return;
            }
            var drawn = new ManualResetEventSlim();
            _Thread = new Thread(() =>
            {
                if (_Done.Wait(Math.Max(0, showDelayMsec))) { return; }
                if (ui != null)
                {
                    Skin.ExceptionIgnore(() => ui.BeginInvoke((System.Action)(() =>
                    {
                        if (_Done.IsSet.Not()) { new SkinProgressForm(msg, args, () => _Done.IsSet).Show(); }
                    })));
                    return;
                }
                using (var form = new SkinProgressForm(msg, args, () => _Done.IsSet))
                {
                    form.Drawn = drawn;
                    Application.Run(form);
                }
            })
            { IsBackground = true, Name = "Skin progress" };
            _Thread.SetApartmentState(ApartmentState.STA);
            _Thread.Start();
            // GDI+ under Mono draws text on one thread at a time (two at once corrupt its heap): the work starts once
            // the window has been made and drawn, and later texts are drawn while the thread that sets them waits.
            if (ui == null && showDelayMsec <= 0) { drawn.Wait(TimeSpan.FromSeconds(5)); }
        }

        /// <summary>A window of the UI thread when this is another thread, else null.</summary>
        internal static Form UiOfOtherThread()
        {
            var ui = Application.OpenForms.Cast<Form>().FirstOrDefault(x => x.IsHandleCreated && x is not SkinProgressForm);
            return ui != null && ui.InvokeRequired ? ui : null;
        }

        public void Dispose()
        {
            _Done.Set();
            if (_Form != null) { _Form.Close(); _Form.Dispose(); return; }
            _Thread.Join(TimeSpan.FromSeconds(5));
        }
    }

    /// <summary>The window Skin shows while work runs.</summary>
    internal class SkinProgressForm : Form
    {
        readonly Label _Label;
        readonly SkinCancelableProgressArgs _Args;
        readonly System.Func<bool> _IsDone;
        readonly System.Windows.Forms.Timer _Timer;

        /// <summary>Set on the first tick after the window is shown and drawn.</summary>
        internal ManualResetEventSlim Drawn;

        public SkinProgressForm(string msg, SkinCancelableProgressArgs args, System.Func<bool> isDone)
        {
            _Args = args;
            _IsDone = isDone;
            FormBorderStyle = FormBorderStyle.FixedSingle;
            ControlBox = false;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterScreen;
            TopMost = true;
            ClientSize = new Size(360, args == null ? 80 : 120);
            BackColor = Color.White;

            _Label = new Label { Text = msg, Dock = DockStyle.Top, Height = 44, TextAlign = ContentAlignment.MiddleCenter };
            var bar = new ProgressBar { Style = ProgressBarStyle.Marquee, Dock = DockStyle.Top, Height = 18 };
            Controls.Add(bar);
            Controls.Add(_Label);
            if (args != null)
            {
                var cancel = new Button { Text = "Cancel", Width = 100, Height = 30, Location = new Point(130, 78) };
                cancel.Click += (s, e) => { _Args.Cancel(); cancel.Enabled = false; };
                Controls.Add(cancel);
            }

            _Timer = new System.Windows.Forms.Timer { Interval = 50 };
            _Timer.Tick += Timer_Tick;
            Shown += (s, e) => Refresh();
        }

        /// <summary>Draws the work's new text on this window's thread while the work waits for it.</summary>
        void Args_Changed()
        {
            if (InvokeRequired.Not()) { return; }
            Skin.ExceptionIgnore(() => BeginInvoke((System.Action)(() => { if (IsDisposed.Not()) { Timer_Tick(null, EventArgs.Empty); } })).AsyncWaitHandle.WaitOne(1000));
        }

        /// <summary>The timer starts with the window: a thread without windows has no message queue to time on (Mono).</summary>
        protected override void OnLoad(EventArgs e)
        {
            base.OnLoad(e);
            _Timer.Start();
            if (_Args != null && Drawn != null) { _Args.Changed = Args_Changed; }
        }

        void Timer_Tick(object sender, EventArgs e)
        {
            if (_IsDone())
            {
                _Timer.Stop();
                Close();
                // Mono's Close can leave a window shown by Show open (seen with 001's run search from its worker).
                if (IsDisposed.Not() && Modal.Not()) { Dispose(); }
                return;
            }
            if (_Args != null)
            {
                var text = _Args.Percentage >= 0 ? $"{_Args.Message} ({_Args.Percentage:0}%)" : _Args.Message;
                if (_Label.Text != text) { _Label.Text = text; _Label.Update(); }
            }
            if (sender != null && Drawn?.IsSet == false) { Drawn.Set(); }
            // Hidden while a message box asks for it (a box shown by the work comes first);
            // a dialog only turns transparent, as hiding it would end it.
            var show = Skin.ProgressDisabled.Not();
            if (Modal) { Opacity = show ? 1 : 0; }
            else if (Visible != show) { Visible = show; }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) { _Timer.Dispose(); if (_Args != null) { _Args.Changed = null; } }
            base.Dispose(disposing);
        }
    }
}
