/*
 * Enumerates the simulated anomaly kinds used in learning and adds extension helpers over them.
 * Display names come from one EnumInfo built from PipeApp.ResStr with the "LearningItem" section,
 * and both GetAll and Name read through it. ChangeLevelSupport decides which kinds vary their
 * change level, and GetChangeLevels turns that decision into a list built by Times() from a count
 * of 3 or 1.
 */
namespace GalleVio.Ai
{
    using System.Collections.Generic;
    using Ralvero.Common;
    using Ralvero.Common.Data;

    /// <summary>学習模擬異常種別</summary>
    public enum AiSimulatedNgType
    {
        /// <summary>模擬なし</summary>
        [KeyValue("Name", 4)]
        None = 0,
        /// <summary>Spike</summary>
        [KeyValue("Name", 5)]
        Spike,
        /// <summary>Chip</summary>
        [KeyValue("Name", 6)]
        Chip,
        /// <summary>Gain@ゲイン変化</summary>
        [KeyValue("Name", 7)]
        Gain,
        /// <summary>Att@負荷変化</summary>
        [KeyValue("Name", 8)]
        Att,
        /// <summary>Shift up@変速</summary>
        [KeyValue("Name", 9)]
        UpShift,
        /// <summary>Shift down@変速</summary>
        [KeyValue("Name", 10)]
        DownShift,
        /// <summary>Sine[異常なし扱い]</summary>
        [KeyValue("Name", 11)]
        Sine,
        /// <summary>空送り</summary>
        [KeyValue("Name", 12)]
        NoLoad,
    }

    public static class AiSimulatedNgTypeMixIn
    {
        #region Translate
        /// <summary>全て取得</summary>
        /// <param name="withoutNone">「NONE」を除外するかどうか</param>
        /// <returns>取得したコレクション</returns>
        public static List<AiSimulatedNgType> GetAll(bool withoutNone)
        {
            // The list comes from Info; None is dropped only when withoutNone is true, so pass
            // true for choices that should omit the no-simulation entry.
            var values = Info.GetAll();

            if (withoutNone)
            {
                // Remove acts on the list Info.GetAll returned; if None is absent the list is
                // returned as it was.
                values.Remove(AiSimulatedNgType.None);
            }

            return values;
        }

        /// <summary>名前</summary>
        /// <param name="type">種別</param>
        /// <returns>名前</returns>
        public static string Name(this AiSimulatedNgType type) => Info[type].GetName();
        #endregion

        #region Translate
        /// <summary>「ChangeLevel」に対応しているかどうか</summary>
        /// <param name="type">種別</param>
        /// <returns>判断結果</returns>
        public static bool ChangeLevelSupport(this AiSimulatedNgType type) =>
            type.EqualsAny(AiSimulatedNgType.None,
                           AiSimulatedNgType.NoLoad
                          ).Not();

        /// <summary>サポートしているChangeLevel値を取得</summary>
        /// <param name="type">種別</param>
        /// <returns>値コレクション</returns>
        /// <remarks>ChangeLevelを変化させる学習異常が対象</remarks>
        public static List<int> GetChangeLevels(this AiSimulatedNgType type)
            => type.ChangeLevelSupport()
            ? 3.Times()
            : 1.Times();
        #endregion

        /// <summary>
        /// Shared by GetAll and Name and created once by the static initializer, before the first
        /// use of this class.
        /// </summary>
        private static readonly EnumInfo<AiSimulatedNgType> Info
             = new EnumInfo<AiSimulatedNgType>(PipeApp.ResStr, "LearningItem");
    }
}
