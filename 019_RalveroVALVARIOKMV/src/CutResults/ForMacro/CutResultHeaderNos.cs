/*
 * Finds, in the header row of the cut-result data, the column index of each value the macro output
 * needs, and keeps these as read-only fields. Headers are compared ignoring case, and the first
 * matching column wins. A header that is not present yields -1, as List.FindIndex returns. The F,
 * S and B axis labels are each given in two spellings, with and without square brackets around the
 * unit.
 */
using Ralvero.Common.Data;
using System.Collections.Generic;
using System.Linq;

namespace Ralvero.VALVARIO.KMV.CutResults.ForMacro
{
    class CutResultHeaderNos
    {
        /// <summary>
        /// Each field is a 0-based position in the header list, or -1 when the header is missing.
        /// </summary>
        public readonly int Operation;
        public readonly int Tool;
        public readonly int PRG;
        public readonly int ModalF;
        public readonly int ModalS;
        public readonly int AxisB;
        public readonly int ModalG;

        static readonly string OperationTypeStr = StringMixIn.RemoveBracket("||稼働状況||");
        static readonly string ToolNoStr = StringMixIn.RemoveBracket("||現在の工具番号||");
        static readonly string PrgStr = StringMixIn.RemoveBracket("||現在のプログラム||");
        /// <summary>
        /// Both spellings are passed together to EqualsIgnoreCase.
        /// </summary>
        static readonly string[] ModalFStrs = 
            new[]
            {
                "||モーダルF単位無||",
                "||モーダルF[単位無]||",
            }.Select(x => StringMixIn.RemoveBracket(x)).ToArray();

        static readonly string[] ModalSStrs =
            new[]
            {
                "||モーダルS単位無||",
                "||モーダルS[単位無]||",
            }.Select(x => StringMixIn.RemoveBracket(x)).ToArray();

        static readonly string[] AxisBStrs =
            new[]
            {
                "||機械座標B度||",
                "||機械座標B[度]||",
            }.Select(x => StringMixIn.RemoveBracket(x)).ToArray();

        static readonly string ModalGStr = StringMixIn.RemoveBracket("||モーダルGコード||");
        /// <summary>
        /// The indexes refer to positions in cutResultHeaders, so they fit the data rows only when
        /// those rows follow the same column order as the header row.
        /// </summary>
        public CutResultHeaderNos(List<string> cutResultHeaders)
        {
            Operation = cutResultHeaders.FindIndex(x => x.EqualsIgnoreCase(OperationTypeStr));
            Tool = cutResultHeaders.FindIndex(x => x.EqualsIgnoreCase(ToolNoStr));
            PRG = cutResultHeaders.FindIndex(x => x.EqualsIgnoreCase(PrgStr));
            ModalF = cutResultHeaders.FindIndex(x => x.EqualsIgnoreCase(ModalFStrs));
            ModalS = cutResultHeaders.FindIndex(x => x.EqualsIgnoreCase(ModalSStrs));
            AxisB = cutResultHeaders.FindIndex(x => x.EqualsIgnoreCase(AxisBStrs));
            ModalG = cutResultHeaders.FindIndex(x => x.EqualsIgnoreCase(ModalGStr));
        }
    }
}
