/*
 * Defines a settable contract for a program span, pairing a start and end time with block, log and
 * program identifiers.
 */
namespace Ralvero.VALVARIO.KMLib.Mc
{
    using System;

    public interface IPrgSpanCommon
    {
        /// <summary>開始日時</summary>
        DateTime BeginDate { get; set; }

        /// <summary>終了日時</summary>
        DateTime EndDate { get; set; }

        /// <summary>ブロック番号</summary>
        int BlockNo { get; set; }

        /// <summary>ログ番号</summary>
        int LogNo { get; set; }

        /// <summary>プログラム名</summary>
        string PrgName { get; set; }

    }
}
