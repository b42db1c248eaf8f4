/*
 * Event argument types that carry one or two typed values with an event, set by the constructor
 * and still writable by handlers afterward.
 */
using System;

namespace Ralvero.Common
{
    public class EventArgs<TValue>:EventArgs
    {
        public TValue Value
        {
            get; set;
        }

        public EventArgs(TValue value)
        {
            Value = value;
        }
    }
    /// <summary>
    /// This is the two-value form, and Value1 and Value2 keep the order of the constructor
    /// arguments.
    /// </summary>
    public class EventArgs<TValue1, TValue2> : EventArgs
    {
        public TValue1 Value1
        {
            get; set;
        }

        public TValue2 Value2
        {
            get; set;
        }

        public EventArgs(TValue1 value1, TValue2 value2)
        {
            Value1 = value1;
            Value2 = value2;
        }
    }
}
