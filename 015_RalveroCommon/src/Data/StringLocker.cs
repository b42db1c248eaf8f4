/*
 * Serializes work per string key: each distinct key, after ValidateStr, maps to one lock object
 * kept in a shared dictionary, and callers using the same key run one at a time. The multi-key
 * overloads take all keys in sorted order and release them in reverse.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace Ralvero.Common.Data {
    public class StringLocker {
        /// <summary>
        /// Every access to this dictionary happens inside a lock on the dictionary itself, and
        /// entries are created on first request.
        /// </summary>
        private Dictionary<string, object> LockObjs { get; } = new Dictionary<string, object>();


        private object GetLockObj(string str) {
            lock (LockObjs) {
                if (LockObjs.ContainsKey(str).Not()) {
                    LockObjs.Add(str, new object());
                }
                return LockObjs[str];
            }
        }


        /// <summary>
        /// Subclasses can normalize keys here so that different spellings share one lock.
        /// </summary>
        protected virtual string ValidateStr(string str) {
            return str;
        }


        public void Lock(string str, Action act) {
            Lock(str, () => {
                act();
                return 0;
            });
        }

        public TResult Lock<TResult>(string str, Func<TResult> func) {
            str = ValidateStr(str);
            lock (GetLockObj(str)) {
                return func();
            }
        }


        public void Lock(IEnumerable<string> strs, Action act) {
            Lock(strs, () => {
                act();
                return 0;
            });
        }

        public TResult Lock<TResult>(IEnumerable<string> strs, Func<TResult> func) {
            strs = strs.ToList(ValidateStr);
            // Keys are de-duplicated and sorted, so all multi-key callers acquire locks in the
            // same order; this prevents two callers from each holding one key while waiting for
            // the other's.
            var lockStrs = strs.Distinct().OrderBy(x => x).ToList().Select(GetLockObj).ToList();

            // Only the monitors that were actually entered are recorded, so if an Enter fails
            // partway, the finally block releases only what was taken.
            var lockedStrs = new List<object>();
            try {
                foreach (var lockStr in lockStrs) {
                    System.Threading.Monitor.Enter(lockStr);
                    lockedStrs.Add(lockStr);
                }
                return func();
            }
            finally {
                foreach (var lockedStr in lockedStrs.AsEnumerable().Reverse()) {
                    System.Threading.Monitor.Exit(lockedStr);
                }
            }
        }
    }
}
