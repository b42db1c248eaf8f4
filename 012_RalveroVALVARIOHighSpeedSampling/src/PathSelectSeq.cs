/*
 * Validates the spans a user picked on each page of a path and turns them into program details on
 * the edit item. CheckCondition first rebuilds VerifiedSpans from SelectedSpans, putting in front
 * of each page's selection the usable spans from the two seconds before it. It then checks every
 * page for an empty result, stop or pause intervals, and block numbers shared with other pages.
 * Any error or warning opens a dialog, and a cancel returns false with nothing written. Otherwise
 * the edit item's program details are replaced with one entry per selected page.
 */
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.HighSpeedSamplingPlugin.Edit.PathSelectPage;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Mc;
using Ralvero.VALVARIO.KMLib.Work;
using GalleVio.SqlServerModel;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Ralvero.VALVARIO.HighSpeedSamplingPlugin
{
    class PathSelectSeq
    {
        /// <summary>
        /// Supplies the current cut result, the operation records and the edit item that
        /// CheckCondition writes into.
        /// </summary>
        readonly Edit.EditSeq _editSeq;

        /// <summary>
        /// Spans picked by the user, keyed by page number; CheckCondition reads this but never
        /// changes it.
        /// </summary>
        public Dictionary<int, List<PrgSpan>> SelectedSpans { get; set; } = new Dictionary<int, List<PrgSpan>>();

        /// <summary>
        /// Cleared and refilled on every CheckCondition call with each page's selection plus its
        /// lead-in spans, using the same keys as SelectedSpans.
        /// </summary>
        public Dictionary<int, List<PrgSpan>> VerifiedSpans { get; set; } = new Dictionary<int, List<PrgSpan>>();

        public PathSelectSeq(Edit.EditSeq editSeq)
        {
            _editSeq = editSeq;
        }

        /// <summary>
        /// 選択された部分の2秒前のスパンを取得する
        /// </summary>
        /// <param name="src">対象のスパン</param>
        /// <returns>前のスパンのリスト</returns>
        private List<PrgSpan> TwoSecBefoSpans(List<PrgSpan> src, bool containsMultiPrg)
        {
            List<PrgSpan> ret = new List<PrgSpan>();

            if (src.Count <= 0)
                return ret;
            // The span with the earliest BeginDate marks the start of the selection, whatever the
            // list order.
            var src_first = src.OrderBy(x => x.BeginDate).First();

            bool SpanIsMainPrg(PrgSpan span) => span.PrgName == _editSeq.CurrentCutResult.MainPrgName;

            var measurePathSpansDt = src_first.BeginDate;
            var twoSecondAgoDt = src_first.BeginDate.AddSeconds(-2);
            var spansBetweenSelectionAndOffsetStart = new List<PrgSpan>();//選択された部分の２秒前の間に含まれるスパンリスト
            // Gathers target-path spans that overlap the window from two seconds before the
            // selection start up to that start: spans ending before the window are skipped, and
            // the loop stops at the first span beginning at or after the start, which depends on
            // the BeginDate ordering.
            foreach (var span in _editSeq.CurrentCutResult.TargetPathResult.PrgSpans)//prg spanはBeginDateが若いものから順番に入ってる
            {
                if (span.EndDate < twoSecondAgoDt)
                    continue;

                if (span.BeginDate >= measurePathSpansDt)
                    break;
                spansBetweenSelectionAndOffsetStart.Add(span);
            }
            // A failing span clears everything gathered so far, so only the unbroken run of
            // passing spans closest to the selection survives. Example: with lead-in spans A, B, C
            // where B contains a pause, the result is [C].
            spansBetweenSelectionAndOffsetStart.ForEach(span =>
            {
                bool checkOperation = IsValidOperation(Common.Data.List.New(span));
                // `|` evaluates both sides; a span of a non-main program passes only when the
                // selection holds a single program.
                bool checkMainPrg = SpanIsMainPrg(span) | containsMultiPrg.Not();
                if ((checkOperation && checkMainPrg))//停止情報が含まれていないかチェック、mainPrgの場合停止情報は無視
                    ret.Add(span);
                else
                    ret.Clear();//一つでもダメなら終了
            });
            return ret;
        }

        /// <summary>
        /// 経路指定結果　チェック処理
        /// </summary>
        /// <returns></returns>
        public bool CheckCondition()
        {
            // Cleared first so that pages removed from SelectedSpans since the last call leave no
            // stale entries.
            VerifiedSpans.Clear();
            foreach (var (pageNo, spans) in SelectedSpans)
            {
                bool containsMultiPrg = ContainsMultiplePrg(spans);
                // Copied so that inserting the lead-in spans at the front leaves the user's
                // selection untouched.
                List<PrgSpan> validSpans = new List<PrgSpan>(spans);
                var twoSecondsBeforeSelectedSpans = TwoSecBefoSpans(validSpans, containsMultiPrg);
                validSpans.InsertRange(0, twoSecondsBeforeSelectedSpans);

                VerifiedSpans[pageNo] = validSpans;
            }

            //検証
            var errDatas = new List<HighSamplingPathErrs>();
            foreach (var (pageNo, spans) in VerifiedSpans)
            {
                HighSamplingPathErrs errMsgForThisPage = new HighSamplingPathErrs();
                List<string> errList = errMsgForThisPage.ErrList;
                // An empty list here means the page's selection itself was empty, because the
                // lead-in is empty whenever the selection is.
                if (spans.Count <= 0)
                    errList.Add(ResStr(1));

                if (spans.Any())
                {
                    // Whether a page is multi-program is judged from the selection alone, not from
                    // the lead-in spans added in front.
                    bool containsMultiPrg = ContainsMultiplePrg(SelectedSpans[pageNo]);

                    //選択した部分に停止を含む
                    if (IsValidOperation(spans).Not())
                    {
                        // Lead-in spans were already filtered for stops and pauses, so this error
                        // can only come from the user's own selection.
                        errList.Add(ResStr(2));
                    }

                    if (containsMultiPrg)
                    {
                        //1プログラムプログラムが区切られていればいけない
                        var (err, warn) = CheckSpanForMultiPrg(SelectedSpans[pageNo], spans);
                        // Multi-program pages add the returned errors here and replace this page's
                        // warning list with the returned warnings.
                        errList.AddRange(err);
                        errMsgForThisPage.WarningList = warn;
                    }
                    else
                    {
                        //他ページピックアップ
                        //重複するブロックNoが含まれない
                        bool duplicate = CheckSpanDuplication(spans, VerifiedSpans.Values.Where(x => x != spans).ToList()).Not();
                        // Other pages are excluded from the comparison by list reference, so only
                        // this page's own list is skipped; a clash with any other page's verified
                        // spans, lead-in included, raises message 3.
                        if (duplicate)
                        {
                            errList.Add(ResStr(3));
                        }
                    }
                }
                errDatas.Add(errMsgForThisPage);
            }
            // Warnings alone also open the dialog. The user can cancel, and then nothing is saved.
            // Continue, offered only when no path has an error, saves.
            bool hasErr = errDatas.Any(x=>x.HasErr || x.HasWarning);
            if (hasErr)
            {
                var errform = new ErrInfoFrm() { Errs = errDatas };
                var result = errform.ShowDialogAndDispose();
                // Only a cancel result aborts; any other dialog result falls through to saving.
                if (result.IsCancel())
                    return false;
            }

            //登録形式に変換
            _editSeq.EditItem.ProgramDetails = new List<ProgramDetail>();
            // Program details are rebuilt on each successful call, and the VerifiedSpans lookup
            // always finds its key because that dictionary was refilled from the same keys above.
            foreach (var (pageNo, spans) in SelectedSpans)
            {
                var mainPrgName = _editSeq.CurrentCutResult.MainPrgName;
                ProgramDetail programDetail = new ProgramDetail(spans, VerifiedSpans[pageNo],mainPrgName);
                _editSeq.EditItem.ProgramDetails.Add(programDetail);
            }

            return true;
        }


        /// <summary>
        /// 複数プログラム含むスパンがプログラムによって区切られているかを確認する
        /// </summary>
        /// <param name="selectedSpan"></param>
        /// <param name="verifiedSpans"></param>
        /// <returns></returns>
        private (List<string> err, List<string> warn) CheckSpanForMultiPrg(List<PrgSpan> selectedSpan, List<PrgSpan> verifiedSpans)
        {
            List<string> errList = new List<string>();
            List<string> warnList = new List<string>();
            //最初のスパンのプログラム名が不正
            var firstSpanPrgName = selectedSpan.First().PrgName;
            // The first span is taken in list order, unlike TwoSecBefoSpans, which sorts by
            // BeginDate; a first program other than the main one gives only a warning.
            if (firstSpanPrgName != _editSeq.CurrentCutResult.MainPrgName)
                warnList.Add(ResStr(7));

            // The user's selection, without lead-in, is compared against every other page's
            // verified spans; other pages are picked out by list reference.
            bool duplicate = CheckSpanDuplication(selectedSpan, VerifiedSpans.Values.Where(x => x != verifiedSpans).ToList(), true).Not();
            if (duplicate)
                errList.Add(ResStr(6));

            return (errList, warnList);
        }

        /// <summary>
        /// spans中のからmainに指定されたプログラムだけ取得する
        /// </summary>
        /// <returns></returns>
        private List<PrgSpan> GetValidSpans(List<PrgSpan> spans)
        {
            return ProgramDetail.GetValidSpans(spans);
        }

        /// <summary>
        /// 指定スパンが複数プログラムを含んでいるかを返却する
        /// </summary>
        /// <param name="spans"></param>
        /// <returns></returns>
        private bool ContainsMultiplePrg(List<PrgSpan> spans)
        {
            return ProgramDetail.ContainsMultiplePrg(spans);
        }

        /// <summary>
        /// 選択された部分に停止情報を含まないことを検証する
        /// </summary>
        /// <param name="spans"></param>
        /// <returns></returns>
        private bool IsValidOperation(List<PrgSpan> spans)
        {
            CutResult cutResult = _editSeq.CurrentCutResult;

            // Each span is expanded into its sample times at the trend interval, and the operation
            // records for the target path at those times are scanned; the first span with a pause
            // or stop returns false, and an empty list returns true.
            foreach (var span in spans)
            {
                var dates = span.GetDates(cutResult.TrendInterval);
                var opeType = _editSeq.Operations.GetOperationTypes(dates, cutResult.TargetPathNo).Where(x => x.IsPause() || x.IsStop()).ToList();
                if (opeType.Count > 0)
                    return false;
            }

            return true;
        }

        /// <summary>
        /// 選択されたスパンが重複するブロックNoをもつスパンを含んでないかチェックする
        /// </summary>
        /// <param name="spans">対象のスパン</param>
        /// <param name="otherSpans">同じ経路のプログラムに対するスパン</param>
        /// <param name="forMultiPrg">重複しても良い条件かどうか</param>
        /// <returns></returns>
        private bool CheckSpanDuplication(List<PrgSpan> spans, List<List<PrgSpan>> otherSpans, bool forMultiPrg = false)
        {
            // With no other pages nothing can collide, so the check passes.
            if (otherSpans.Count <= 0)
                return true;

            var curPrgNames = spans.Select(x => x.PrgName).Distinct().ToList();
            foreach (var otherSpan in otherSpans)
            {
                // Other pages' spans are first narrowed by ContainsIgnoreCase to the programs
                // named in this selection before block numbers are compared.
                var otherSpanPrgNames = otherSpan.Where(x => curPrgNames.ContainsIgnoreCase(x.PrgName)).ToList();
                if (otherSpanPrgNames.Count > 0)
                {
                    // A duplicate needs an equal program name under plain == and an equal BlockNo;
                    // the first one found returns false.
                    var isDuplicate = otherSpanPrgNames.Any(x => spans.Any(y => y.PrgName == x.PrgName && y.BlockNo == x.BlockNo));
                    if (isDuplicate)
                        return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Looks up a message by this class's name and a number; the numbered list below gives each
        /// message's text.
        /// </summary>
        private static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(PathSelectSeq), no);
        //1:指定区間にプログラムが存在しません
        //2:指定区間に停止、もしくは、一時停止情報が含まれています。
        //3:他の経路に含まれるプログラムです
        //4:平行測定経路の切削工程に設定されていません
        //5:対象波形ファイルに指定経路が存在しません
        //6:複数プログラムの区間が分割されていません
        //7:メインプログラム以外に区間が指定されました
    }
}
