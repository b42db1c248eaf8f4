/*
 * Factory methods that build common exceptions with fixed messages and return them unthrown, so
 * callers write throw Exceptions.Busy(); PlcException carries only a message.
 */
using System;

namespace Ralvero.Common.Data
{
    /// <summary>PLC通信の例外</summary>
    public class PlcException : Exception
    {
        public PlcException(string msg) : base(msg) { }
    }

    /// <summary>よく使う例外を作ります</summary>
    public static class Exceptions
    {
        public static PlcException Plc(string msg) => new PlcException(msg);

        public static ArgumentException ArgumentInvalid() => new ArgumentException("Argument is invalid.");

        /// <summary>
        /// name becomes the exception's ParamName; the message is the same fixed text as the
        /// overload without it.
        /// </summary>
        public static ArgumentException ArgumentInvalid(string name) => new ArgumentException("Argument is invalid.", name);

        public static NotSupportedException NotSupported() => new NotSupportedException();

        public static NotSupportedException NotSupported(string msg) => new NotSupportedException(msg);

        public static NotImplementedException NotImplemented() => new NotImplementedException();

        public static System.IO.IOException FileRead(string path) => new System.IO.IOException("File read error. " + path);

        public static InvalidOperationException Busy() => new InvalidOperationException("Busy.");
    }
}
