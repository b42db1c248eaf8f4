/*
 * Trims a concurrent queue from its front, dropping the oldest items until at most count remain; 5
 * items with count 2 lose the first 3.
 */
using System.Collections.Concurrent;

namespace Ralvero.Common.Data
{
	public static class ConcurrentQueueMixIn
	{
		#region Remove

		public static void RemoveUnderCount<T>(this ConcurrentQueue<T> q, int count)
		{
			if (q.IsNullOrEmpty()) { return; }

			count = count.ToOver(0);

			while (q.Count > count) { T it; q.TryDequeue(out it); }
		}

		#endregion
	}
}
