/*
 * Collects disposables and disposes them in reverse order of adding, then empties the list so a
 * second Dispose does nothing.
 */
using System;
using System.Collections.Generic;

namespace Ralvero.Common.Data
{
    /// <summary>まとめて破棄する: items added are disposed together, the last added first.</summary>
    public class DisposableManager : IDisposable
    {
        readonly List<IDisposable> _Items = new List<IDisposable>();

        public T Add<T>(T item) where T : IDisposable
        {
            // Null is skipped yet still returned, so Add can wrap a construction inline.
            if (item != null) { _Items.Add(item); }
            return item;
        }

        public void AddRange<T>(IEnumerable<T> items) where T : IDisposable
        {
            foreach (var item in items) { Add(item); }
        }

        public void Dispose()
        {
            for (int i = _Items.Count - 1; i >= 0; i--)
            {
                _Items[i].Dispose();
            }
            _Items.Clear();
        }
    }
}
