/*
 * Holds a date-time range copied from another range, with either end optionally overridden and a
 * concurrency number attached. The constructor copies both ends through CopyFrom first, then
 * replaces each end whose argument is not the default value.
 */
using System;
using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.KMV.Controls
{
    public class OperationConcurrentTime : IDateTimeRange
    {
        public OperationConcurrentTime(IDateTimeRange ope, DateTime beginDateTime, DateTime endDateTime, int concurrentNumber)
        {
            // Must run before the overrides below, so that a non-default argument replaces the
            // copied value rather than being overwritten by it.
            this.CopyFrom(ope);
            if (beginDateTime.IsDefault().Not())
            {
                this.BeginDate = beginDateTime;
            }
            if (endDateTime.IsDefault().Not())
            {
                this.EndDate = endDateTime;
            }
            this.ConcurrentNumber = concurrentNumber;
        }

        public int ConcurrentNumber { get; set; }
        public DateTime BeginDate { get; set; }
        public DateTime EndDate { get; set; }

        public void CopyFrom(IDateTimeRange ope)
        {
            this.BeginDate = ope.BeginDate;
            this.EndDate = ope.EndDate;
        }
    }
}
