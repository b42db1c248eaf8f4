using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;
using System.Windows.Forms;

namespace Ralvero.Common.Data
{
    /// <summary>
    /// Values on the chart's time axis: a time is a day count from the chart's zero date
    /// (1899-12-30, as DateTime.ToOADate), so a TimeSpan of 12 hours is 0.5.
    /// </summary>
    public static class TChartValueMixIn
    {
        static readonly DateTime Zero = DateTime.FromOADate(0);

        public static double ToDblForTChart(this TimeSpan span) => span.TotalDays;

        public static double ToDblForTChart(this DateTime date) => date.ToOADate();

        public static TimeSpan ToTimeSpanForTChart(this double value) => TimeSpan.FromDays(value);

        public static DateTime ToDateTimeForTChart(this double value) => DateTime.FromOADate(value);

        public static DateTime ToDateTimeForTChart(this TimeSpan span) => Zero + span;
    }

    public static class MoreDateTimeMixIn
    {
        public static string ToYYYYMMDD_HHMMSS(this DateTime d, bool forFileName = false) => d.ToYYMMDD_HHMMSS(forFileName);

        public static string ToHHMM(this DateTime d, bool forFileName = false) => d.ToString(forFileName ? "HHmm" : "HH:mm");

        public static string ToHHMM(this TimeSpan t, bool forFileName = false)
            => forFileName ? $"{(int)t.TotalHours:00}{t.Minutes:00}" : $"{(int)t.TotalHours:00}:{t.Minutes:00}";

        /// <summary>The same time without its milliseconds.</summary>
        public static DateTime WithoutMsec(this DateTime d) => new DateTime(d.Ticks - d.Ticks % TimeSpan.TicksPerSecond, d.Kind);

        /// <summary>The span before now.</summary>
        public static DateTime Ago(this TimeSpan span) => DateTime.Now - span;

        /// <summary>Today at the time of day the span gives.</summary>
        public static DateTime ToDateTime(this TimeSpan span) => DateTime.Today + span;

        public static Task Delay(this TimeSpan span) => Task.Delay(span);

        public static TimeSpan Hour(this double value) => TimeSpan.FromHours(value);

        public static double Ceiling(this double value) => Math.Ceiling(value);

        public static double Floor(this double value) => Math.Floor(value);

        public static int ToInt(this int value) => value;

        public static float Div(this float value1, float value2, float defaultValue = 0) => value2 == 0 ? defaultValue : value1 / value2;

        public static bool IsValue(this float value) => float.IsNaN(value).Not() && float.IsInfinity(value).Not();

        public static bool IsNot(this bool value) => !value;

        /// <summary>Not equal to the other value: e.Button.IsNot(MouseButtons.Left).</summary>
        public static bool IsNot<T>(this T value, T other) => Equals(value, other).Not();

        /// <summary>The date and time a text gives (a chart's axis label, "yyyy/MM/dd HH:mm:ss" …); MinValue when it gives none.</summary>
        public static DateTime ToDateTime(this string text)
            => DateTime.TryParse(text ?? "", out var d) ? d : DateTime.MinValue;

        /// <summary>The item at the index (default when out of range): 2.To(names) is names[2].</summary>
        public static T To<T>(this int index, IList<T> items) => items.ValueOrDefault(index);

        /// <summary>The item at the index; default when the index is null or out of range.</summary>
        public static T To<T>(this int? index, IList<T> items) => index.HasValue ? index.Value.To(items) : default(T);

        /// <summary>The time in Japan (JST) for a local time.</summary>
        public static DateTime JpDateTime(this DateTime local)
        {
            TimeZoneInfo jst = null;
            foreach (var id in new[] { "Asia/Tokyo", "Tokyo Standard Time" })
            {
                try { jst = TimeZoneInfo.FindSystemTimeZoneById(id); break; }
                catch (Exception) { }
            }
            var utc = local.Kind == DateTimeKind.Utc ? local : DateTime.SpecifyKind(local, DateTimeKind.Local).ToUniversalTime();
            return jst != null ? TimeZoneInfo.ConvertTimeFromUtc(utc, jst) : utc.AddHours(9);
        }
    }

    public static class MoreStringMixIn
    {
        public static bool StartsWithIgnoreCase(this string str, string value) => (str ?? "").StartsWith(value ?? "", StringComparison.OrdinalIgnoreCase);

        /// <summary>Puts the text in double quotes.</summary>
        public static string AddWQuote(this string str) => "\"" + str + "\"";

        public static bool ContainsIgnoreCase(this IEnumerable<string> items, string value) => items.Any(x => x.EqualsIgnoreCase(value));

        public static string GetAssemblyName(this Type type) => type.Assembly.GetName().Name;
    }

    public static class MoreEnumerableMixIn
    {
        public static bool IsNotEmpty<T>(this IEnumerable<T> items) => items != null && items.Any();

        /// <summary>No two items are equal.</summary>
        public static bool IsUnique<T>(this IEnumerable<T> items)
        {
            var set = new HashSet<T>();
            return items.All(set.Add);
        }

        /// <summary>The index of the value nearest to value (-1 when empty).</summary>
        public static int GetNearestIndex(this IList<double> items, double value)
            => items.Count == 0 ? -1 : Enumerable.Range(0, items.Count).OrderBy(i => Math.Abs(items[i] - value)).First();

        public static int GetNearestIndex(this List<double> items, double value) => ((IList<double>)items).GetNearestIndex(value);

        public static int GetNearestIndex(this IList<float> items, float value)
            => items.Count == 0 ? -1 : Enumerable.Range(0, items.Count).OrderBy(i => Math.Abs(items[i] - value)).First();

        public static int GetNearestIndex(this List<float> items, float value) => ((IList<float>)items).GetNearestIndex(value);

        /// <summary>Each item as T, or def when it is not one.</summary>
        public static IEnumerable<T> CastOrDefault<T>(this IEnumerable items, T def) => items.Cast<object>().Select(x => x is T t ? t : def);

        /// <summary>Sorts the list in place.</summary>
        public static void InsertSort<T>(this List<T> list) => list.Sort();

        /// <summary>Runs func while holding the list's lock.</summary>
        public static TResult Lock<T, TResult>(this List<T> list, System.Func<TResult> func)
        {
            lock (list) { return func(); }
        }

        public static TResult MaxOrDefault<T, TResult>(this IEnumerable<T> items, System.Func<T, TResult> selector, TResult defaultValue)
            => items.Select(selector).MaxOrDefault(defaultValue);

        /// <summary>foreach (var (a, b) in (listA, listB)) pairs the items of both lists.</summary>
        public static IEnumerator<(T1, T2)> GetEnumerator<T1, T2>(this (List<T1>, List<T2>) lists)
            => lists.Item1.Zip(lists.Item2, (a, b) => (a, b)).GetEnumerator();
    }

    public static class MoreFileMixIn
    {
        /// <summary>The file, or "name (2).ext", "name (3).ext"... when it exists.</summary>
        public static FileInfo ToUniqueName(this FileInfo file)
        {
            var ret = file;
            var name = Path.GetFileNameWithoutExtension(file.Name);
            for (int i = 2; ret.Exists; i++)
            {
                ret = new FileInfo(Path.Combine(file.DirectoryName ?? "", $"{name} ({i}){file.Extension}"));
            }
            return ret;
        }

        /// <summary>Deletes everything in the folder (the folder stays).</summary>
        public static void Clear(this DirectoryInfo dir)
        {
            if (dir.Exists.Not()) { return; }
            foreach (var f in dir.GetFiles()) { f.Delete(); }
            foreach (var d in dir.GetDirectories()) { d.Delete(true); }
        }

        /// <summary>Lets the user pick a file to read (starting at this one); null when cancelled.</summary>
        public static FileInfo SelectReadFile(this FileInfo file, IWin32Window owner, string ext, bool checkExists = true)
        {
            using (var dlg = new OpenFileDialog
            {
                InitialDirectory = file?.DirectoryName ?? "",
                FileName = file?.Name ?? "",
                Filter = ext.IsNullOrEmpty() ? "*.*|*.*" : $"*.{ext}|*.{ext}|*.*|*.*",
                CheckFileExists = checkExists,
            })
            {
                return dlg.ShowDialog(owner) == DialogResult.OK ? new FileInfo(dlg.FileName) : null;
            }
        }

        /// <summary>Lets the user pick a file to write (starting at this one); null when cancelled.</summary>
        public static FileInfo SelectWriteFileAndOpen(this FileInfo file, IWin32Window owner, string ext)
        {
            using (var dlg = new SaveFileDialog
            {
                InitialDirectory = file?.DirectoryName ?? "",
                FileName = file?.Name ?? "",
                Filter = ext.IsNullOrEmpty() ? "*.*|*.*" : $"*{(ext.StartsWith(".") ? "" : ".")}{ext}|*{(ext.StartsWith(".") ? "" : ".")}{ext}",
            })
            {
                return dlg.ShowDialog(owner) == DialogResult.OK ? new FileInfo(dlg.FileName) : null;
            }
        }

        /// <summary>Lets the user pick a folder (starting at this one); null when cancelled.</summary>
        public static DirectoryInfo SelectDir(this DirectoryInfo dir, IWin32Window owner)
        {
            using (var dlg = new FolderBrowserDialog { SelectedPath = dir?.FullName ?? "" })
            {
                return dlg.ShowDialog(owner) == DialogResult.OK ? new DirectoryInfo(dlg.SelectedPath) : null;
            }
        }
    }

    public static class ExceptionMixIn
    {
        /// <summary>Keeps the error as the last one (and logs it).</summary>
        public static void SetErr(this Exception ex) => Err.Common.SetErr(ex);

        /// <summary>The full type names of the exception and of its inner ones (aggregate ones too), outermost first.</summary>
        public static List<string> GetAllTypeFullNames(this Exception ex)
        {
            var ret = new List<string>();
            void Add(Exception e)
            {
                if (e == null) { return; }
                ret.Add(e.GetType().FullName);
                if (e is AggregateException agg) { foreach (var inner in agg.InnerExceptions) { Add(inner); } }
                else { Add(e.InnerException); }
            }
            Add(ex);
            return ret;
        }
    }

    /// <summary>Runs the action when disposed (using (new DisposeAction(...)) { ... }).</summary>
    public sealed class DisposeAction : IDisposable
    {
        Action _Action;

        public DisposeAction(Action action) { _Action = action; }

        public void Dispose()
        {
            var a = _Action;
            _Action = null;
            a?.Invoke();
        }
    }

    /// <summary>Runs the work every interval on a worker (the first time at once when runNow).</summary>
    public sealed class TimerWork : ICancellationPending, IDisposable
    {
        readonly CancellationTokenSource _Cancel = new CancellationTokenSource();
        readonly Task _Task;

        public TimerWork(TimeSpan interval, bool runNow, Action work)
        {
            _Task = Task.Run(async () =>
            {
                if (runNow.Not()) { await Task.Delay(interval, _Cancel.Token).ContinueWith(_ => { }); }
                while (_Cancel.IsCancellationRequested.Not())
                {
                    try { work(); }
                    catch (Exception ex) { Log.Add(ex); }
                    await Task.Delay(interval, _Cancel.Token).ContinueWith(_ => { });
                }
            });
        }

        public bool CancellationPending => _Cancel.IsCancellationRequested;

        public void Cancel() => _Cancel.Cancel();

        /// <summary>Stops the timer and waits (up to timeout) for a running pass.</summary>
        public void CancelAndWait(TimeSpan timeout)
        {
            Cancel();
            _Task.Wait(timeout);
        }

        public void Dispose() => Cancel();
    }

    /// <summary>Lazy values.</summary>
    public static class Lazy
    {
        public static Lazy<T> New<T>(System.Func<T> func) => new Lazy<T>(func);
    }

    /// <summary>An event that carries an action.</summary>
    public class ActionEventArgs : EventArgs
    {
        public ActionEventArgs(Action action) { Action = action; }

        public Action Action { get; }
    }

    /// <summary>A date range.</summary>
    public interface IDateTimeRange
    {
        DateTime BeginDate { get; }
        DateTime EndDate { get; }
    }

    /// <summary>日本語と英語の組 (Value gives the one of ResString.Language).</summary>
    public class LanguageSet<T>
    {
        public LanguageSet() { }

        public LanguageSet(T jp, T en)
        {
            Jp = jp;
            En = en;
        }

        public T Jp { get; set; }
        public T En { get; set; }

        public T Value => Get(ResString.Language);

        public T Get(string language) => language == ResString.English ? En : Jp;

        public override string ToString() => Value?.ToString() ?? "";
    }

    /// <summary>A binding list that a grid can sort by clicking its column headers.</summary>
    public class SortableBindingList<T> : BindingList<T>
    {
        bool _Sorted;
        ListSortDirection _Direction;
        PropertyDescriptor _Property;

        public SortableBindingList() { }

        public SortableBindingList(IEnumerable<T> items) : base(items.ToList()) { }

        protected override bool SupportsSortingCore => true;
        protected override bool IsSortedCore => _Sorted;
        protected override ListSortDirection SortDirectionCore => _Direction;
        protected override PropertyDescriptor SortPropertyCore => _Property;

        protected override void ApplySortCore(PropertyDescriptor prop, ListSortDirection direction)
        {
            var items = (List<T>)Items;
            var sorted = direction == ListSortDirection.Ascending
                ? items.OrderBy(x => prop.GetValue(x)).ToList()
                : items.OrderByDescending(x => prop.GetValue(x)).ToList();
            items.Clear();
            items.AddRange(sorted);
            _Sorted = true;
            _Direction = direction;
            _Property = prop;
            OnListChanged(new ListChangedEventArgs(ListChangedType.Reset, -1));
        }

        protected override void RemoveSortCore() => _Sorted = false;
    }
}
