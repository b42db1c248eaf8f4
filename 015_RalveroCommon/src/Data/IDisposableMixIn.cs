/*
 * Runs an action or function on a disposable object inside a using block, so the object is
 * disposed after the call returns or throws; the overloads without a parameter wrap the action and
 * reuse the generic ones.
 */
using System;

namespace Ralvero.Common.Data
{
    public static class IDisposableMixIn
    {
        public static void DisposeAfter(this IDisposable obj, Action action)
        {
            obj.DisposeAfter(_ =>
            {
                action.Invoke();
            });
        }

        public static void DisposeAfter<TValue>(this TValue obj, Action<TValue> action)
            where TValue : IDisposable
        {
            // A null obj is not disposed by using, but the action still runs.
            using (obj)
            {
                action.Invoke(obj);
            }
        }

        public static TResult DisposeAfter<TResult>(this IDisposable obj, Func<TResult> action)
        {
            return obj.DisposeAfter(_ => action.Invoke());
        }

        public static TResult DisposeAfter<TValue, TResult>(this TValue obj, Func<TValue, TResult> action)
            where TValue : IDisposable
        {
            using (obj)
            {
                return action.Invoke(obj);
            }
        }
    }
}
