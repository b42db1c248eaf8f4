/*
 * Enumerates zero-correction modes and maps each to an offset taken from a set of samples.
 * GetCorrectionValue picks 0, the minimum or the maximum, and names come from an EnumInfo over the
 * "LearningConfig" resource section.
 */
namespace GalleVio.Ai
{
    using System.Collections.Generic;
    using Ralvero.Common;
    using Ralvero.Common.Data;

    /// <summary>ゼロ補正種別</summary>
    public enum ZeroCorrectionType
    {
        /// <summary>補正しない</summary>
        [KeyValue("Name", 3)]
        None = 0,
        /// <summary>Min値</summary>
        [KeyValue("Name", 4)]
        Min,
        /// <summary>Max値</summary>
        [KeyValue("Name", 5)]
        Max,
    }

    public static class ZeroCorrectionTypeMixIn
    {
        #region Translate
        /// <summary>全て取得</summary>
        /// <returns>取得したコレクション</returns>
        public static List<ZeroCorrectionType> GetAll() => Info.GetAll();

        /// <summary>名前</summary>
        /// <param name="type">種別</param>
        /// <returns>名前</returns>
        public static string Name(this ZeroCorrectionType type) => Info[type].GetName();
        #endregion

        #region 補正値
        /// <summary>補正値取得</summary>
        /// <param name="type">種別</param>
        /// <param name="values">値コレクション</param>
        /// <returns>補正値</returns>
        public static float GetCorrectionValue(this ZeroCorrectionType type, IEnumerable<float> values)
        {
            switch (type)
            {
                case ZeroCorrectionType.None:
                // Values outside the three members share the None branch and yield 0.
                default:
                    return 0;
                case ZeroCorrectionType.Min:
                    // 0 is passed as the fallback to MinOrDefault and MaxOrDefault, the same value
                    // the None branch returns.
                    return values.MinOrDefault(0);
                case ZeroCorrectionType.Max:
                    return values.MaxOrDefault(0);
            }
        }
        #endregion

        /// <summary>
        /// A static get-only property initialized once and shared by GetAll and Name.
        /// </summary>
        private static EnumInfo<ZeroCorrectionType> Info { get; }
             = new EnumInfo<ZeroCorrectionType>(PipeApp.ResStr, "LearningConfig");
    }
}
