/*
 * Loops, sleeps and waits that poll obj.CancellationPending so a caller can stop them by setting
 * that flag. The timed loop runs the action, then sleeps through CancelableSleep, which polls
 * every millisecond and returns once the span has elapsed or cancellation is seen.
 * ForcedCancelableInvoke starts the work with Skin.Async and polls every millisecond for its
 * completion or for cancellation.
 */
using System;
using System.Diagnostics;
using System.Threading;

namespace Ralvero.Common.Data
{
    public static class ICancellationPendingMixIn
    {
        #region CancelableWhile
        public static void CancelableWhile(this ICancellationPending obj, Action action)
        {
            // Without a sleep this loop spins as fast as action returns.
            while (obj.CancellationPending.Not())
            {
                action.Invoke();
            }
        }

        public static void CancelableWhile(this ICancellationPending obj, int sleepMsec, Action action)
            => obj.CancelableWhile(TimeSpan.FromMilliseconds(sleepMsec), action);

        public static void CancelableWhile(this ICancellationPending obj, TimeSpan sleepSpan, Action action)
        {
            while (obj.CancellationPending.Not())
            {
                action.Invoke();
                obj.CancelableSleep(sleepSpan);
            }
        }
        #endregion

        #region CancelableSleep
        public static void CancelableSleep(this ICancellationPending obj, int sleepMsec)
            => obj.CancelableSleep(TimeSpan.FromMilliseconds(sleepMsec));

        public static void CancelableSleep(this ICancellationPending obj, TimeSpan sleepSpan)
        {

            var stopwatch = Stopwatch.StartNew();
            // The flag is checked before each 1 ms sleep and the elapsed time after it, so even a
            // zero span sleeps once unless cancellation is already pending.
            while (obj.CancellationPending.Not())
            {
                Thread.Sleep(1);
                if (stopwatch.Elapsed >= sleepSpan)
                {
                    break;
                }
            }
        }
        #endregion

        #region ForcedCancelableInvoke

        public static void ForcedCancelableInvoke(this ICancellationPending obj, Action action)
        {
            obj.ForcedCancelableInvoke(() =>
            {
                action.Invoke();
                return true;
            });
        }

        public static TResult ForcedCancelableInvoke<TResult>(
            this ICancellationPending obj, Func<TResult> action)
        {
            var task = Skin.Async(action);

            while (true)
            {
                if (task.IsCompleted)
                {
                    return task.Result;
                }

                // Only this method tolerates a null obj; it then waits until the task completes.
                if (obj != null && obj.CancellationPending)
                {
                    Err.Common.ThrowCancel();
                }

                TimeSpan.FromMilliseconds(1).Sleep();
            }
        }
        #endregion
    }
}
