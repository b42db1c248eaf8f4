/*
 * Wraps an ActionQueue so that each Add empties the queue before enqueuing, leaving only the
 * newest of a burst of actions queued; the other members forward to the queue.
 */
using System;

namespace Ralvero.Common.Data
{
    public class Throttle : IDisposable
    {
        public bool IsBusy
            => Actions.IsBusy;

        private ActionQueue Actions { get; }
            = new ActionQueue();

        public void Add(Action action)
        {
            // Calling Clear first is what replaces earlier queued actions with this one.
            Actions.Clear();
            Actions.Add(action);
        }

        public void Clear()
        {
            Actions.Clear();
        }

        public void Cancel()
        {
            Actions.Cancel();
        }

        public void Dispose()
        {
            Actions.Dispose();
        }

        public void Wait(double timeoutMsec)
        {
            Actions.Wait(timeoutMsec);
        }

        public void Wait()
        {
            Actions.Wait();
        }

        public void CancelAndWait(double timeoutMsec)
        {
            Actions.CancelAndWait(timeoutMsec);
        }

        public void CancelAndWait()
        {
            Actions.CancelAndWait();
        }
    }
}
