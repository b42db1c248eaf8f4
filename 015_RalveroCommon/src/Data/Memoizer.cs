/*
 * Caches the function's results by argument. Get returns a stored result while it is no older than
 * MaxTime. Otherwise it calls the function outside the lock, stores the result stamped with the
 * time Get began, and removes the oldest entries until at most MaxCount remain. Clear empties the
 * cache.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace Ralvero.Common.Data
{
    /// <summary>結果のキャッシュ: keeps up to MaxCount results, each for MaxTime.</summary>
    public class Memoizer<TArg, TResult>
    {
        readonly System.Func<TArg, TResult> _Func;
        readonly Dictionary<TArg, (DateTime Date, TResult Value)> _Items = new Dictionary<TArg, (DateTime, TResult)>();

        public Memoizer(System.Func<TArg, TResult> func)
        {
            _Func = func;
        }

        public int MaxCount { get; set; } = 100;

        public TimeSpan MaxTime { get; set; } = TimeSpan.MaxValue;

        public TResult Get(TArg arg)
        {
            var now = DateTime.Now;
            lock (_Items)
            {
                if (_Items.TryGetValue(arg, out var item) && now - item.Date <= MaxTime) { return item.Value; }
            }

            // The function runs outside the lock, so two threads that miss on the same argument
            // both run it; the later store wins.
            var value = _Func(arg);
            lock (_Items)
            {
                _Items[arg] = (now, value);
                while (_Items.Count > MaxCount)
                {
                    // Eviction goes by stamp, not by last use: an entry read often is still
                    // dropped first when it was stored first.
                    _Items.Remove(_Items.OrderBy(x => x.Value.Date).First().Key);
                }
            }
            return value;
        }

        public void Clear()
        {
            lock (_Items) { _Items.Clear(); }
        }
    }
}
