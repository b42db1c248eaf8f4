/*
 * Lends reusable objects to callers. Use takes an idle object from a concurrent queue, or builds
 * one with the creator delegate when the queue is empty, and runs the caller's code on it. It then
 * enqueues the object again in a finally block, so the object comes back even if that code throws.
 * Objects are never removed, so the pool keeps every object it has built.
 */
using System;
using System.Collections.Concurrent;

namespace Ralvero.Common
{
    public class ObjectPool<TObject>
    {
        private readonly ConcurrentQueue<TObject> Queue = new ConcurrentQueue<TObject>();
        private readonly Func<TObject> Creater;

        // オブジェクトの数。
        public int Count
        {
            // Counts the objects created so far, not the idle ones, and it only ever rises.
            get; private set;
        } = 0;

        public ObjectPool(Func<TObject> creater)
        {
			Creater = creater;
		}

        public void Use(Action<TObject> action)
        {
            // Wraps the action as a function with a dummy result, so both overloads share one
            // get-and-return path.
            Use(obj =>
            {
                action(obj);
                return 0;
            });
        }

        public TResult Use<TResult>(Func<TObject, TResult> action)
        {
            TObject obj = GetObject();
            try
            {
                return action(obj);
            }
            finally
            {
                ReturnObject(obj);
            }
        }

        private TObject GetObject()
        {
            TObject res;
            if (Queue.TryDequeue(out res))
            {
                return res;
            }
            else
            {
                Count += 1;
                return Creater();
			}
		}

		private void ReturnObject(TObject obj)
        {
            Queue.Enqueue(obj);
        }
    }
}
