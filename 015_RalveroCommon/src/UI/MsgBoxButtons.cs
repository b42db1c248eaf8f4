using System;
using System.Collections.Generic;
using System.Linq;
using Ralvero.Common.Data;

namespace Ralvero.Common.UI
{
    /// <summary>
    /// メッセージボックスのボタン。
    /// Flags; a box shows its buttons in the order of their bits, so the one that closing the box
    /// without a click gives (the last) is Cancel or No.
    /// </summary>
    [Flags]
    public enum MsgBoxButtons
    {
        None = 0,
        OK = 1,
        Ok = OK,
        Yes = 2,
        Retry = 4,
        Ignore = 8,
        No = 16,
        Abort = 32,
        Cancel = 64,

        OKCancel = OK | Cancel,
        OkCancel = OKCancel,
        YesNo = Yes | No,
        YesCancel = Yes | Cancel,
        YesNoCancel = Yes | No | Cancel,
        RetryCancel = Retry | Cancel,
        AbortRetryIgnore = Abort | Retry | Ignore,
    }

    public static class MsgBoxButtonsMixIn
    {
        static readonly MsgBoxButtons[] Singles =
        {
            MsgBoxButtons.OK, MsgBoxButtons.Yes, MsgBoxButtons.Retry, MsgBoxButtons.Ignore,
            MsgBoxButtons.No, MsgBoxButtons.Abort, MsgBoxButtons.Cancel,
        };

        /// <summary>The single buttons in the set, in display order.</summary>
        public static List<MsgBoxButtons> Split(this MsgBoxButtons buttons) => Singles.Where(x => (buttons & x) != 0).ToList();

        public static bool IsOk(this MsgBoxButtons button) => button == MsgBoxButtons.OK || button == MsgBoxButtons.Yes;

        public static bool IsCancel(this MsgBoxButtons button) => button == MsgBoxButtons.Cancel || button == MsgBoxButtons.No || button == MsgBoxButtons.Abort;

        public static bool IsNotOk(this MsgBoxButtons button) => button.IsOk().Not();

        /// <summary>Leaves the job (a cancel) unless the answer is OK or Yes.</summary>
        public static void IfNotOkThenCancel(this MsgBoxButtons button)
        {
            if (button.IsNotOk()) { Data.Err.Common.ThrowCancel(); }
        }

        public static bool AnyBitOn(this MsgBoxButtons button, MsgBoxButtons bits) => (button & bits) != 0;

        /// <summary>ボタンの表示文字</summary>
        public static string ToText(this MsgBoxButtons button)
        {
            int no;
            switch (button)
            {
                case MsgBoxButtons.OK: no = 2; break;
                case MsgBoxButtons.Cancel: no = 3; break;
                case MsgBoxButtons.Yes: no = 4; break;
                case MsgBoxButtons.No: no = 5; break;
                case MsgBoxButtons.Retry: no = 6; break;
                case MsgBoxButtons.Ignore: no = 7; break;
                case MsgBoxButtons.Abort: no = 8; break;
                default: return button.ToString();
            }
            var text = Program.ResStr.Get("MsgBox", no);
            return text.IsNullOrEmpty() ? button.ToString() : text;
        }
    }
}
