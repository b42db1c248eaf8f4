/*
 * Holds one tool consulting case: its ID, client, maker, process and item records, the progress
 * flags Requested, Started and Completed, an update date and a chat thread ID, persisted through
 * one IniFlow under the ToolConsultingInfo section. States turns the flags and the items' proposal
 * and trial states into one or more ToolConsultingState values, State reduces them to a single
 * value, and Validate cascades to every nested record.
 */
using Ralvero.Common;
using Ralvero.Common.Data;
using GalleVio;
using LMLib;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Ralvero.VALVARIO.KMLib.ToolConsultings {
  public class ToolConsultingInfo : ConfigBase {

    /// <summary>ID</summary>
    public string Id { get; set; } = Guid.NewGuid().ToString();

    public ToolConsultingClientInfo Client { get; set; } = new();

    public ToolConsultingMakerInfo Maker { get; set; } = new();

    public ToolConsultingMcInfo Mc { get; set; } = new();

    public ToolConsultingProcessInfo Process { get; set; } = new();
    public List<ToolConsultingItemInfo> Items { get; set; } = new();
    /// <summary>
    /// メーカー依頼済み
    /// </summary>
    public bool Requested { get; set; } = false;
    /// <summary>
    /// メーカー返信開始
    /// </summary>
    public bool Started { get; set; } = false;
    /// <summary>
    /// メーカー返信完了
    /// </summary>
    public bool Completed { get; set; } = false;
    /// <summary>
    /// 更新日付
    /// </summary>
    public DateTime UpdateDate { get; set; }
    /// <summary>チャットスレッドのID</summary>
    public string ChatThreadId { get; set; } = "";

    #region Ini
    /// <summary>iniの読み込み・保存をフロー化したオブジェクトを取得します。</summary>
    private IniFlow<ToolConsultingInfo> Flow {
      get {
        var flow = new IniFlow<ToolConsultingInfo>(this);
        // Opens the "ToolConsultingInfo" section before any entry, so the whole case is kept under
        // that section; the Id default is a fresh GUID string each time Flow is built.
        flow.AddSection("ToolConsultingInfo");
        flow.Add(x => x.Id, Guid.NewGuid().ToString());
        flow.AddConfig(Client, "Client");
        flow.AddConfig(Maker, "Maker");
        flow.AddConfig(Mc, "Mc");
        flow.AddConfig(Process, "Process");
        flow.AddConfigList(Items, "Items");
        flow.Add(x => x.Requested, false);
        flow.Add(x => x.Started, false);
        flow.Add(x => x.Completed, false);
        flow.Add(x => x.UpdateDate, default, true);
        flow.Add(x => x.ChatThreadId, "");
        return flow;
      }
    }
    protected override bool ReadInner(IniBase ini) {
      return Flow.Read(ini);
    }
    protected override bool WriteInner(IniBase ini, bool all) {
      return Flow.Write(ini, all);
    }
    #endregion

    public List<ToolConsultingState> States {
      get {
        // Completed wins over everything; when Started is set, one state is collected per matching
        // item condition, so several can hold at once, e.g. one item still unproposed and another
        // proposed with trial None give Consulting and Proposed.
        if (Completed) {
          return List.New(ToolConsultingState.Completed);
        }
        if (Started) {
          var states = new List<ToolConsultingState>();
          //工具持ち寄り相談
          if (Items.Any(x => x.Proposal.Completed.Not())) {
            states.Add(ToolConsultingState.Consulting);
          }
          //工具提案準備
          if (Items.Any(x => x.Proposal.Completed && x.Trial.State == ToolConsultingTrialState.None)) {
            states.Add(ToolConsultingState.Proposed);
          }
          //現場試運待機        
          if (Items.Any(x => x.Proposal.Completed && x.Trial.State.IsTrial())) {
            states.Add(ToolConsultingState.Trial);
          }
          //工具確認待ち
          if (Items.Any(x => x.Proposal.Completed && x.Trial.State.IsTried())) {
            states.Add(ToolConsultingState.Tried);
          }
          // With no items, or none matching a condition, Started alone is not enough and control
          // falls through to the Requested check.
          if (states.Any()) {
            return states;
          }
        }
        if (Requested) {
          return List.New(ToolConsultingState.ShareWait);
        }
        // With neither flag set the result is Setting; every path returns a list with at least one
        // entry.
        return List.New(ToolConsultingState.Setting);
      }
    }
    public ToolConsultingState State {
      get {
        // Reduces the possibly several states to one via MaxOrDefault, falling back to Setting.
        return States.MaxOrDefault(ToolConsultingState.Setting);
      }
    }
    /// <summary>
    /// この情報が有効かどうかをチェックします。
    /// </summary>
    public override void Validate() {

      Client.Validate();
      Maker.Validate();
      Mc.Validate();
      Process.Validate();
      Items.ForEach(x => x.Validate());
    }
    /// <summary>
    /// 最後の工具提案を取得
    /// </summary>
    public ToolConsultingItemInfo? LastItem {
      get {
        // Null when Items is empty.
        return Items.LastOrDefault();
      }
    }
  }

}
