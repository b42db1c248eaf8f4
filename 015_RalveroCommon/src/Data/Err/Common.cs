using System;

namespace Ralvero.Common.Data.Err
{
    /// <summary>Thrown to leave a job on the user's cancel; Skin shows no message for it.</summary>
    public class CancelException : OperationCanceledException
    {
        public CancelException() : base("Canceled.") { }
    }

    /// <summary>An error meant for the user: Skin shows its message as it is.</summary>
    public class ErrException : Exception
    {
        public string Category { get; }

        public ErrException(string msg, string category = "", Exception inner = null) : base(msg, inner)
        {
            Category = category ?? "";
        }
    }

    /// <summary>共通のエラー処理</summary>
    public static class Common
    {
        static volatile Exception _LastErr;

        /// <summary>The last error set (null when none): the one the programs' error boxes show.</summary>
        public static Exception LastErr => _LastErr;

        public static void SetErr(Exception ex)
        {
            _LastErr = ex;
            Log.Add(ex);
        }

        public static void SetErr(string msg) => SetErr(new ErrException(msg));

        public static void ClearErr() => _LastErr = null;

        public static void ThrowCancel() => throw new CancelException();

        /// <summary>Throws the error last set, or a general one.</summary>
        public static void ThrowException() => throw new ErrException(_LastErr?.Message ?? "Error.", "", _LastErr);

        public static void ThrowException(string msg) => throw new ErrException(msg);

        public static void ThrowException(Exception ex, string msg = "")
            => throw new ErrException(msg.IsNullOrEmpty() ? ex?.Message ?? "Error." : msg, "", ex);

        public static void ThrowException(string category, string msg) => throw new ErrException(msg, category);

        /// <summary>True when the exception, or one it wraps, is a cancel.</summary>
        public static bool IsCancel(Exception ex)
        {
            for (var e = ex; e != null; e = e.InnerException)
            {
                if (e is OperationCanceledException) { return true; }
                if (e is AggregateException ae && ae.InnerExceptions.Count == 1) { return IsCancel(ae.InnerExceptions[0]); }
            }
            return false;
        }
    }
}
