/*
 * Exposes the server's anomaly-detection AI functions: training, reading results and models, and
 * per-machine automatic training settings. Every method sends the current LoginKey to MainService
 * inside Execute, which logs the call, retries once after a broken channel and turns failures into
 * the client's messages. StartAiLearning is the only blocking method: the start call returns a
 * remote task id, and WaitRemoteTask polls that task until the server reports it finished.
 */
using System;
using System.Collections.Generic;
using GalleVio;
using GalleVio.Ai;

namespace Ralvero.Valvario.TORDAVEX
{
    public partial class WebService
    {
        #region 異常検知AI
        /// <summary>
        /// AIの学習・推論を開始し、終わるまで待つ
        /// </summary>
        /// <returns>作られた学習結果</returns>
        public LearningResultKey StartAiLearning(StartAiLearningArgs args)
        {
            // The start call returns only a task id, not the result. args.Config.DisplayName is
            // read before Execute runs, so a null args or Config throws there, outside Execute's
            // error handling.
            var id = Execute(
                new WebServiceExecuteArgs("||AI学習の開始||",
                    new { args.Config.DisplayName }),
                () => MainService.StartAiLearning(LoginKey, args));
            // Stays null until the first poll; the poll lambda below fills it in.
            LearningResultKey key = null;
            // Polls every 500 ms and blocks the calling thread until the task completes. If the
            // completed state carries an error message, WaitRemoteTask throws it and the key is
            // never returned.
            WaitRemoteTask<LearningResultKey>(nameof(StartAiLearning), id, TimeSpan.FromMilliseconds(500), (loginKey, taskId) =>
            {
                // The login key comes from WaitRemoteTask at each poll, so a relogin during a
                // retry makes later polls use the new key.
                var state = MainService.GetTaskStateForStartAiLearning(loginKey, taskId);
                // Overwritten on every poll, so only the completing poll's Result survives.
                key = state.Result;
                // WaitRemoteTask checks IsCompleted and ErrorMessage on the returned state.
                return state;
            });
            // Reached only after an error-free completion; it is null if the server's final state
            // carried no result.
            return key;
        }

        /// <summary>
        /// AI学習結果の一覧を取得する
        /// </summary>
        public List<LearningResultInfo> GetAiLearningResultInfos()
            => Execute(
                new WebServiceExecuteArgs("||AI学習結果一覧の取得||",
                    null), () => MainService.GetAiLearningResultInfos(LoginKey));

        /// <summary>
        /// AI学習結果を取得する
        /// </summary>
        public LearningResult GetAiLearningResult(LearningResultKey key)
            => Execute(
                new WebServiceExecuteArgs("||AI学習結果の取得||",
                    new { key.Name, key.No }), () => MainService.GetAiLearningResult(LoginKey, key));

        /// <summary>
        /// AI学習モデルの情報を取得する
        /// </summary>
        public LearningModelInfo GetAiLearningModelInfo(LearningResultKey key)
            => Execute(
                new WebServiceExecuteArgs("||AI学習モデル情報の取得||",
                    new { key.Name, key.No }), () => MainService.GetAiLearningModelInfo(LoginKey, key));

        /// <summary>
        /// AI学習結果(判定値・判定機能の利用)を更新する
        /// </summary>
        public void UpdateAiLearningResult(LearningResult result)
            => Execute(() => MainService
                .UpdateAiLearningResult(LoginKey, result),
                nameof(UpdateAiLearningResult));

        /// <summary>
        /// 設備のAI自動学習設定を取得する
        /// </summary>
        public AutoLearningConfig GetAiAutoLearningConfig(string mcId)
            => Execute(
                new WebServiceExecuteArgs("||AI自動学習設定の取得||",
                    null, mcId), () => MainService.GetAiAutoLearningConfig(LoginKey, mcId));

        /// <summary>
        /// 設備のAI自動学習設定を登録する
        /// </summary>
        public void SetAiAutoLearningConfig(AutoLearningConfig config)
            => Execute(() => MainService
                .SetAiAutoLearningConfig(LoginKey, config),
                nameof(SetAiAutoLearningConfig));

        /// <summary>
        /// 設備のAI自動学習の状況を取得する
        /// </summary>
        public AutoLearningInfo GetAiAutoLearningInfo(string mcId)
            => Execute(
                new WebServiceExecuteArgs("||AI自動学習状況の取得||",
                    null, mcId), () => MainService.GetAiAutoLearningInfo(LoginKey, mcId));

        /// <summary>
        /// 複数設備のAI自動学習設定を登録する
        /// </summary>
        public void SetAiMultiAutoLearningConfig(MultiAutoLearningConfig config, List<string> reLearningMcIds)
            => Execute(() => MainService
                .SetAiMultiAutoLearningConfig(LoginKey, config, reLearningMcIds),
                nameof(SetAiMultiAutoLearningConfig));
        #endregion
    }
}
