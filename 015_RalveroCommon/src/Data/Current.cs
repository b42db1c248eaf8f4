/*
 * Reports the calling method and type by reading the stack frame one above each getter, and
 * exposes the current thread; ThreadMixIn names a thread only when it has no name yet.
 */
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Threading;

namespace Ralvero.Common.Data
{
    /// <summary>呼び出し元の情報</summary>
    public static class Current
    {
        /// <summary>呼び出し元のメソッド名</summary>
        public static string Method
        {
            // Frame 0 is this getter, so frame 1 is whoever read the property; NoInlining keeps
            // the getter as a frame of its own so that count holds.
            [MethodImpl(MethodImplOptions.NoInlining)]
            get => new StackFrame(1, false).GetMethod()?.Name ?? "";
        }

        /// <summary>呼び出し元の型名</summary>
        public static string TypeName
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get => new StackFrame(1, false).GetMethod()?.DeclaringType?.Name ?? "";
        }

        /// <summary>呼び出し元の "型名.メソッド名"</summary>
        public static string TypeAndMethodName
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get
            {
                var m = new StackFrame(1, false).GetMethod();
                // A method with no declaring type gives ".Name", since a null part concatenates as
                // empty.
                return m == null ? "" : m.DeclaringType?.Name + "." + m.Name;
            }
        }

        /// <summary>現在のスレッド</summary>
        public static Thread Thread => Thread.CurrentThread;
    }

    public static class ThreadMixIn
    {
        /// <summary>Names the thread once; a thread that already has a name keeps it.</summary>
        public static void SetName(this Thread thread, string name)
        {
            if (thread.Name == null) { thread.Name = name; }
        }
    }
}
