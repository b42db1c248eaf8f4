/*
 * Enumerates the kinds of operation-rate value, of which OperationRate is the only member. GetAll
 * returns every declared value as a new list, in order of value.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace GalleVio.AzureDb
{
    /// <summary>稼働率の値の種類(種類ごとに良し悪しの閾値 OperationRateThreshold を持つ)</summary>
    public enum OperationRateValueType
    {
        /// <summary>稼働率</summary>
        OperationRate = 0,
    }

    public static class OperationRateValueTypeMixIn
    {
        public static List<OperationRateValueType> GetAll() => Enum.GetValues(typeof(OperationRateValueType)).Cast<OperationRateValueType>().ToList();
    }
}
