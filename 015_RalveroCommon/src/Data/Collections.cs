/*
 * Collections and background-work helpers. FastList is a list used as a queue: it removes from the
 * front by moving a head index and compacts now and then. FixedDictionary wraps a given dictionary
 * and allows new values only for keys already in it. LogQueue passes time-stamped lines between
 * threads. ActionQueue runs queued actions one at a time on a single Task, started when work
 * arrives while it is idle. Its Cancel sets a flag that the running action can poll through
 * ICancellationPending.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.Concurrent;
using System.IO;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;

namespace Ralvero.Common.Data
{
    /// <summary>先頭を取り除ける (Remove) リスト: a queue that can also be read by index.</summary>
    public class FastList<T> : IEnumerable<T>
    {
        readonly List<T> _Items = new List<T>();
        /// <summary>
        /// Index of the first live item; the slots before it hold removed items reset to default.
        /// </summary>
        int _Head;

        public int Count => _Items.Count - _Head;

        public T this[int index] => _Items[_Head + index];

        public void Add(T item) => _Items.Add(item);

        /// <summary>先頭を取り除きます</summary>
        public T Remove()
        {
            // Throws when the list is empty, because _Head then equals _Items.Count.
            var item = _Items[_Head];
            _Items[_Head] = default;
            _Head++;
            // Compacts only after more than 1024 removals and when removed slots are over half the
            // list, which keeps the RemoveRange cost spread out. For example, 1025 removed out of
            // 2000 items gives 2050 > 2000, so it compacts.
            if (_Head > 1024 && _Head * 2 > _Items.Count)
            {
                _Items.RemoveRange(0, _Head);
                _Head = 0;
            }
            return item;
        }

        public void Clear()
        {
            _Items.Clear();
            _Head = 0;
        }

        public IEnumerator<T> GetEnumerator() => _Items.Skip(_Head).GetEnumerator();

        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }

    /// <summary>キーが固定された辞書: values may change, keys may not be added or removed.</summary>
    public class FixedDictionary<TKey, TValue> : IReadOnlyDictionary<TKey, TValue>
    {
        readonly IDictionary<TKey, TValue> _Dic;

        public FixedDictionary(IDictionary<TKey, TValue> dic) { _Dic = dic; }

        public TValue this[TKey key]
        {
            get => _Dic[key];
            set
            {
                // Unlike the wrapped dictionary, an unknown key throws here instead of being
                // added. The wrapper keeps the given dictionary itself, so changes made through it
                // show here.
                if (_Dic.ContainsKey(key).Not()) { throw new KeyNotFoundException(key?.ToString()); }
                _Dic[key] = value;
            }
        }

        public IEnumerable<TKey> Keys => _Dic.Keys;
        public IEnumerable<TValue> Values => _Dic.Values;
        public int Count => _Dic.Count;
        public bool ContainsKey(TKey key) => _Dic.ContainsKey(key);
        public bool TryGetValue(TKey key, out TValue value) => _Dic.TryGetValue(key, out value);
        public IEnumerator<KeyValuePair<TKey, TValue>> GetEnumerator() => _Dic.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }

    /// <summary>スレッド間でログの行 (時刻つき) を受け渡すキュー</summary>
    public class LogQueue
    {
        readonly ConcurrentQueue<(DateTime Date, string Msg)> _Queue = new ConcurrentQueue<(DateTime, string)>();

        /// <summary>
        /// Stamped with the local time when the line is queued, not when it is read.
        /// </summary>
        public void Enqueue(string text) => _Queue.Enqueue((DateTime.Now, text));

        /// <summary>Takes out up to maxCount lines, the oldest first; the rest stay queued.</summary>
        public List<(DateTime Date, string Msg)> DequeueItems(int maxCount)
        {
            var ret = new List<(DateTime, string)>();
            // The count check comes before TryDequeue, so reaching maxCount takes out no extra
            // line that would then be lost. A maxCount of 0 or less returns an empty list.
            while (ret.Count < maxCount && _Queue.TryDequeue(out var item)) { ret.Add(item); }
            return ret;
        }
    }

    /// <summary>
    /// 順に実行する処理の列: one worker runs the queued actions one after another.
    /// </summary>
    public class ActionQueue : ICancellationPending, IDisposable
    {
        readonly Queue<Action> _Actions = new Queue<Action>();
        /// <summary>
        /// Starts as a completed task, so Wait before any Add returns at once.
        /// </summary>
        Task _Worker = Task.CompletedTask;
        volatile bool _Running;

        public bool CancellationPending { get; private set; }

        public bool IsBusy
        {
            get { lock (_Actions) { return _Running || _Actions.Count > 0; } }
        }

        public void Add(Action action)
        {
            lock (_Actions)
            {
                _Actions.Enqueue(action);
                // Only an Add that finds the worker stopped starts a new one. That Add also resets
                // CancellationPending, so an earlier Cancel does not block new work.
                if (_Running) { return; }
                _Running = true;
                CancellationPending = false;
                _Worker = Task.Run(() => Work());
            }
        }

        void Work()
        {
            while (true)
            {
                Action action;
                lock (_Actions)
                {
                    // The worker stops under the same lock that Add takes. An Add therefore either
                    // sees _Running still set and its action is dequeued here, or sees it cleared
                    // and starts a new worker. When cancelled, the actions left are dropped.
                    if (_Actions.Count == 0 || CancellationPending)
                    {
                        _Actions.Clear();
                        _Running = false;
                        return;
                    }
                    action = _Actions.Dequeue();
                }
                // Runs outside the lock, so Add and Cancel are not held up. A failing action is
                // logged, and the next one still runs.
                try { action(); }
                catch (Exception ex) { Log.Add(ex); }
            }
        }

        /// <summary>Drops the actions not yet started.</summary>
        public void Clear()
        {
            // Does not set CancellationPending, so the action already running goes on.
            lock (_Actions) { _Actions.Clear(); }
        }

        /// <summary>Asks the running action to stop (through CancellationPending) and drops the rest.</summary>
        public void Cancel()
        {
            lock (_Actions)
            {
                CancellationPending = true;
                _Actions.Clear();
            }
        }

        public void Wait() => _Worker.Wait();

        public void Wait(double timeoutMsec) => _Worker.Wait(TimeSpan.FromMilliseconds(timeoutMsec));

        public void CancelAndWait()
        {
            Cancel();
            Wait();
        }

        public void CancelAndWait(double timeoutMsec)
        {
            Cancel();
            Wait(timeoutMsec);
        }

        /// <summary>
        /// Only cancels; it does not wait for the running action to finish.
        /// </summary>
        public void Dispose() => Cancel();
    }

    /// <summary>裏で動く処理 (中止できる)</summary>
    public class AsyncWork : ICancellationPending
    {
        public bool CancellationPending { get; private set; }

        public Task Task { get; private set; }

        public void Start(Action action) => Task = Skin.Async(action);

        public void Cancel() => CancellationPending = true;

        /// <summary>すぐに裏で実行します</summary>
        public static Task StartNow(Action action) => Skin.Async(action);
    }

    /// <summary>処理の結果 (成功したか、値、例外)</summary>
    public class ExceptionResult<T>
    {
        internal ExceptionResult(T value, Exception exception)
        {
            Value = value;
            Exception = exception;
        }

        public bool IsSuccess => Exception == null;

        public T Value { get; }

        public Exception Exception { get; }

        /// <summary>
        /// Lets a result be tested as a condition; it is true when no exception was kept.
        /// </summary>
        public static implicit operator bool(ExceptionResult<T> result) => result.IsSuccess;
    }

    public static class List
    {
        /// <summary>要素からリストを作ります</summary>
        public static List<T> New<T>(params T[] items) => new List<T>(items);

        /// <summary>start, start + 1, ... up to end.</summary>
        public static List<double> FromRange(double start, double end)
        {
            var ret = new List<double>();
            // The 1e-9 margin keeps end in the list despite floating-point drift: FromRange(0.5,
            // 3.5) gives 0.5, 1.5, 2.5, 3.5. A start greater than end gives an empty list.
            for (var v = start; v <= end + 1e-9; v += 1) { ret.Add(v); }
            return ret;
        }

        /// <summary>start, start + 1, ... up to end, of a numeric type.</summary>
        public static List<T> FromRange<T>(T start, T end) where T : IConvertible
            => FromRange(start.ToDouble(null), end.ToDouble(null)).Select(x => (T)Convert.ChangeType(x, typeof(T))).ToList();
    }

    public static class FileInfoMixIn
    {
        public static byte[] ReadAllBytes(this FileInfo file) => File.ReadAllBytes(file.FullName);

        public static void WriteAllBytes(this FileInfo file, byte[] bytes) => file.WriteAllBytes(bytes, true);

        /// <summary>Writes the bytes, making the folder first when makeDir is set.</summary>
        public static void WriteAllBytes(this FileInfo file, byte[] bytes, bool makeDir)
        {
            // Directory is null for a root path, so no folder is made then.
            if (makeDir && file.Directory != null) { file.Directory.Create(); }
            File.WriteAllBytes(file.FullName, bytes);
        }

        public static FileInfo GetFile(this DirectoryInfo dir, string name) => new FileInfo(Path.Combine(dir.FullName, name));

        public static DirectoryInfo GetDirectory(this DirectoryInfo dir, string name) => new DirectoryInfo(Path.Combine(dir.FullName, name));
    }

    public static class AggregateMixIn
    {
        public static T MaxOrDefault<T>(this IEnumerable<T> items, T defaultValue = default)
        {
            // Materialised first, so an empty sequence returns defaultValue instead of reaching
            // Max.
            var list = items.ToList();
            return list.Count == 0 ? defaultValue : list.Max();
        }

        public static T MinOrDefault<T>(this IEnumerable<T> items, T defaultValue = default)
        {
            var list = items.ToList();
            return list.Count == 0 ? defaultValue : list.Min();
        }
    }
}
