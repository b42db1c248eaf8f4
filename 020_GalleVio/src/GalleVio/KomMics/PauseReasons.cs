using System;
using System.Collections.Generic;
using System.Linq;

namespace GalleVio.KomMics
{
    /// <summary>
    /// 加工中断の要因(名前は文字列表の "PauseReasons" 節の番号)。The logger writes the reason into the
    /// pause comment: as the reason's name, or for a reason of the user's own "UserDefined:text".
    /// </summary>
    public enum PauseReasons
    {
        /// <summary>要因なし</summary>
        None = 0,
        /// <summary>段取り</summary>
        Setup,
        /// <summary>工具交換</summary>
        ToolChange,
        /// <summary>材料待ち</summary>
        MaterialWaiting,
        /// <summary>検査</summary>
        Inspection,
        /// <summary>保全</summary>
        Maintenance,
        /// <summary>故障</summary>
        Breakdown,
        /// <summary>ユーザー定義</summary>
        UserDefined,
    }

    public static class PauseReasonsMixin
    {
        /// <summary>Every reason but None.</summary>
        public static List<PauseReasons> GetAllwithoutNone()
            => Enum.GetValues(typeof(PauseReasons)).Cast<PauseReasons>().Where(x => x != PauseReasons.None).ToList();

        public static string Name(this PauseReasons reason)
        {
            var name = PipeApp.ResStr.Get(nameof(PauseReasons), (int)reason);
            return string.IsNullOrEmpty(name) ? reason.ToString() : name;
        }

        /// <summary>The texts that stand for the reason in a pause comment (its key and its name).</summary>
        public static IEnumerable<string> Comments(this PauseReasons reason)
            => new[] { reason.ToString(), reason.Name() }.Where(x => x.Length > 0).Distinct();

        /// <summary>The reason a comment part stands for (None when none).</summary>
        public static PauseReasons FromComment(string comment)
            => GetAllwithoutNone().FirstOrDefault(x => x.Comments().Contains(comment?.Trim() ?? ""));
    }

    /// <summary>CNCの運転状態(履歴の値; 名前は文字列表の "RunState" 節の番号)</summary>
    public static class RunStateMixIn
    {
        /// <summary>The state's text as the history shows it ("" when unknown).</summary>
        public static string GetHistoryStr(this int? runState)
        {
            if (runState == null) return "";
            var name = PipeApp.ResStr.Get("RunState", runState.Value);
            return string.IsNullOrEmpty(name) ? runState.Value.ToString() : name;
        }
    }
}
