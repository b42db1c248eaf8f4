/*
 * Lets the user pick a machine, a process and a date range, search the matching process runs,
 * check several of them, and load their cutting results as one overlaid graph in every condition
 * tab; the calc and output buttons then compute a program per tab, merge the per-tab results and,
 * on output, write the merged program code. GraphResults is the shared hub: NewResult, PathIndex,
 * CurrentPath, TrendInfos and the graph dates are all derived from it on every access, and
 * Operations is filled alongside it. The expected order is: search process ends, check entries,
 * refresh the graph, then calculate or output. Both the calc and output handlers do nothing while
 * NewResult is still the null result. On load, a background task runs this order automatically for
 * the newest matching runs.
 */
#region

using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.CutResults;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.Mc;
using Ralvero.VALVARIO.KMLib.Mc.PrgCommentInfos;
using Ralvero.VALVARIO.KMLib.Operation;
using Ralvero.VALVARIO.KMLib.ShareConfigs;
using Ralvero.VALVARIO.KMLib.Enums;
using Ralvero.VALVARIO.KMLib.ToolRelated;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.KMLib.WorkMaterials;
using Ralvero.VALVARIO.KMV.Forms;
using Ralvero.VALVARIO.KMV.LoadEqualizeFuncs;
using Ralvero.VALVARIO.KMV.Properties;
using Ralvero.VALVARIO.KMLib.Controls;
using GalleVio;
using GalleVio.AzureDb;
using GalleVio.AzureDb.SearchConditions;
using static GalleVio.MachineMajorTypeMixIn;
using Steema.TeeChart.Drawing;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Threading.Tasks;
using System.Windows.Forms;
using static System.String;
using OneDayProcessInfo = Ralvero.VALVARIO.KMLib.OneDayProcessInfo;
using Ralvero.Common.UI;
using Ralvero.Common.Data;
using static Ralvero.VALVARIO.KMLib.Controls.TChartExMixIn;
using Steema.TeeChart.Styles;
using static Ralvero.Common.Data.BoolMixIn;
using static Ralvero.VALVARIO.KMLib.Controls.ItemsGetAndSelectCtrlMixIn;
using static Ralvero.VALVARIO.KMLib.MachineInfoMixIn;
using static Ralvero.VALVARIO.KMLib.Mc.McPgCheckSeq;

using Ralvero.VALVARIO.KMV.Controls;

#endregion


namespace Ralvero.VALVARIO.KMV.Forms;

/// <summary>
/// 複数の測定データを連続したデータと考えて、
/// 一人工不等を解消するフォーム
/// </summary>
public partial class MultiLoadEqualizeForm : MdiChildFormBase, ILoadEqualizeTabOwner, IUserOperationInfo
{
    /// <summary>
    /// 新しい instance を生成する
    /// </summary>
    public MultiLoadEqualizeForm()
    {
        // The designer call must come first, because every control referenced below is created
        // there.
        InitializeComponent();

        // In the designer, the method stops here, so Gui init, Config creation and the resource
        // texts run only in the real application.
        if( Program.IsDesignMode ){return;}
        this.ChangeFont();
        Gui.Init( this );
        Config = new();

        // The splitter ratio is read from saved application values with a default of 0.5. A value
        // that fails IsValue or is not positive falls back to 0.5. For example, a pnlInfo width of
        // 1004 and a rate of 0.5 put the splitter at 502.
        var rate = Program.EditedConfig.AppValues.Get<double>( this, "EqSplitterRatio", 0.5 );
        if ( !rate.IsValue() || rate <= 0.0 ) rate = 0.5;
        split.SplitterDistance = (pnlInfo.ClientSize.Width * rate).Round().ToInt();

        LoadEqResults = new();
        btnPrgOut.Text = ResStr( 25 );
        btnCalcPg.Text = ResStr( 27 );
        Text = ResStr( 42 );
        ProcessEnds = new();
        capPgNo.Text = ResStr( 43 );
        label2.Text = ResStr( 44 );
        btnRefleshGraph.Text = ResStr( 45 );
        btnProcessList.Text = ResStr( 48 );
        caption3.Text = ResStr( 49 );
        caption4.Text = ResStr( 51 );
        btnSelectMcs.Text = ResStr( 52 );
        caption2.Text = ResStr( 53 );
        ConfigTitle = ResStr( 54 );
        Text = ResStr( 56 );
        processEndsCtrl.Text = ResStr( 94 );
        // Tab init runs last, so the tab control sees this form as its owner only after Config and
        // LoadEqResults exist.
        tab.Init( this );
    }

    public override string MenuId
    {
        get { return "CD8BDE93-B777-4E6D-B204-D2BA37689B1A"; }
    }

    /// <summary>
    /// 設備・加工結果等の以降で確定する値
    /// </summary>
    public LoadEqualizeConfig Config { get; set; }

    /// <summary>
    /// オーバーレイする加工結果のデータ
    /// </summary>
    private List<CutResult> GraphResults { get; set; }

    [DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
    public List<CutResultGraphDisplayItem> DisplayGraphItems { get; set; } = new();

    private bool Initializing { get; set; }

    public Dictionary<int, LoadEqualizeResult> LoadEqResults { get; set; }

    public string MachineName { get; set; }

    private Operations Operations { get; set; }

    private bool ProcessEndChanged { get; set; }

    private List<ProcessEnd> ProcessEnds { get; set; }

    private int SelectedToolNo { get; set; }

    public OutPgCommentInfo OutPgCommentInfo { get; private set; }

    public CutResultMultiLoadEqualizeConfig MultiLoadEqualizeConfig { get; set; } = new();

    /// <summary>
    /// Path result of the newest graph result at its own target path. Each access recomputes
    /// NewResult.
    /// </summary>
    private PathResult CurrentPath
    {
        get
        {
            return NewResult.PathResults[PathIndex];
        }
    }

    /// <summary>
    /// Builds a fresh list on each access, wrapping every trend info as visible with order numbers
    /// 0, 1, 2… in trend order.
    /// </summary>
    private List<CutResultGraphDisplayItem> DisplayGraphItemList
    {
        get
        {
            var list = new List<CutResultGraphDisplayItem>();
            var i = 0;
            foreach ( var item in TrendInfos )
            {
                list.Add( new()
                {
                    TrendInfo = item,
                    Visible = true,
                    OrderNumber = i++
                } );
            }
            return list;
        }
    }

    /// <summary>
    /// Empty when no results are loaded, so callers can iterate it without null checks.
    /// </summary>
    private List<CutResultTrendInfo> TrendInfos
    {
        get
        {
            if ( NewResult.IsNull )
            {
                return new();
            }

            return NewResult.PathResults[NewResult.TargetPathNo].TrendInfos( NewResult );
        }
    }

    /// <summary>
    /// Recomputed on every access by scanning GraphResults for the latest EndDate. Because the
    /// comparison is &lt;=, the later entry in the list wins a tie. For example, end times of
    /// 10:00, 12:00 and 11:00 select the 12:00 result. A null or empty list gives a CutResultNull,
    /// whose IsNull guards the calc and output buttons.
    /// </summary>
    private ICutResult NewResult
    {
        get
        {
            if ( GraphResults == null )
            {
                return new CutResultNull();
            }

            if ( GraphResults.Count <= 0 )
            {
                return new CutResultNull();
            }

            var ret = new CutResult();
            foreach ( var res in GraphResults )
            {
                if ( ret.EndDate <= res.EndDate )
                {
                    ret = res;
                }
            }

            return ret;
        }
    }


    private int PathIndex
    {
        get
        {
            if ( NewResult is null )
            {
                return 0;
            }

            return NewResult.TargetPathNo;
        }
    }

    /// <summary>
    /// Indexes of the checked rows in the process-end list, which are positions into ProcessEnds.
    /// </summary>
    private List<int> SelectedIndexes
    {
        get { return processEndsCtrl.SelectedIndexes; }
    }

    bool ILoadEqualizeTabOwner.IsMultiEqualize
    {
        get { return true; }
    }

    int ILoadEqualizeTabOwner.PathIndex
    {
        get { return PathIndex; }
    }

    public ICutResult Result
    {
        get { return NewResult; }
    }

    public string OperationFormName
    {
        get { return "||複数加工結果一定化||"; }
    }

    /// <summary>
    /// 最新の条件に更新する
    /// </summary>
    private void ApplyLastConditions()
    {
        // Copies each tab's currently selected program spans into the tab's target spans, so that
        // checks and calculations use what is selected now.
        foreach ( var ctrl in tab.ConditionCtrls )
        {
            ctrl.TargetSpans = ctrl.GetPrgCtrl().SelectedSpans;
        }
    }

    /// <summary>
    /// 演算ボタン・クリック時処理
    /// </summary>
    private void btnCalcPg_Click( object sender, EventArgs e )
    {
        // Nothing can be calculated until a graph has been loaded.
        if ( NewResult.IsNull )
        {
            return;
        }

        ApplyLastConditions();

        // CheckCondition may open dialogs; returning false aborts before the progress display
        // starts.
        if ( CheckCondition( tab.TabNos ).Not() )
        {
            return;
        }

        try
        {
            Skin.Progress( ResStr( 23 ), () =>
            {
                // Runs inside the progress display, so the dictionary is keyed by 1-based tab
                // number.
                var resultDict = CalcResults();
                if ( resultDict is null )
                {
                    return;
                }

                // LoadEqResults and resultDict are the same dictionary object, so the key 0 added
                // below also appears in LoadEqResults. Merge is called first, while key 0 is still
                // absent.
                LoadEqResults = resultDict;
                var mergeRes = LoadEqualizeResult.Merge( LoadEqResults, NewResult.PathResults[PathIndex],
                    new()
                    {
                        BeginDate = NewResult.BeginDate,
                        EndDate = NewResult.EndDate
                    } );
                //全般に反映表示のためtabNo=0で指定
                resultDict[0] = mergeRes;
                // SetResults receives the 0-based selected tab index converted to a 1-based tab
                // number.
                ctrlResult.CurrentPathResult = CurrentPath;
                ctrlResult.SetResults( resultDict, tab.SelectedTabIndex + 1 );
                ctrlResult.Draw();
                Toast.Show( ResStr( 24 ) );
            } );
        }
        catch ( Exception err )
        {
            // Errors from the calculation are recorded first, then shown to the user.
            Program.SetErr( err );
            Program.ShowErrMsgBox();
        }
    }

    private void btnPrgOut_Click( object sender, EventArgs e )
    {
        if ( NewResult.IsNull )
        {
            return;
        }

        // Passing true makes CheckCondition run the comment-info check and the file-output
        // confirmation dialog. That dialog may update Config, including OutputDirectory, and sets
        // OutPgCommentInfo, which is used below.
        if ( CheckCondition( tab.TabNos, true ).Not() )
        {
            return;
        }

        try
        {
            Skin.Progress( ResStr( 3 ), () =>
            {
                // Results are recomputed here instead of reusing LoadEqResults, so output does not
                // depend on an earlier calc click.
                var resultDict = CalcResults();
                var outputTarget = LoadEqualizeResult.UseConditionNo( resultDict );
                if ( resultDict is null )
                {
                    return;
                }

                var mergeRes = LoadEqualizeResult.Merge( resultDict, CurrentPath,
                    new()
                    {
                        BeginDate = NewResult.BeginDate,
                        EndDate = NewResult.EndDate
                    } );
                // The merged result spans the newest result's begin-to-end dates and is written to
                // the configured directory together with the comment info chosen during the check.
                mergeRes.OutputProgramCodes( Config.OutputDirectory, Result,OutPgCommentInfo);
                // Each used condition number goes on its own line behind a fixed resource prefix.
                // For example, conditions 1 and 3 produce two lines.
                var outputStr = outputTarget.Select( x => ResStr( 78 ) + x ).JoinStr( "\n" );
                MsgBox.Show( ResStr( 6 ) + ResStr( 79 ).FormatStr( Config.OutputDirectory, outputStr ) );
            } );
        }
        catch ( Exception e2 )
        {
            Program.ShowErrMsgBox( e2.Message );
        }
    }

    private void btnProcessList_Click( object sender, EventArgs e )
    {
        // The search uses the selected machine and the saved begin and end dates.
        var cond = CreateSearchCondition();
        var processes = new List<PipeProcessInfo>();
        Skin.Progress( ResStr( 67 ), () =>
        {
            processes = Program.Service.SearchDwhProcessList( cond );
        } );
        // Ordinal comparison sorts process keys by character code, independent of culture.
        processes.Sort( ( x, y ) => string.Compare( x.ProcessKey, y.ProcessKey, StringComparison.Ordinal ) );
        var selectForm = new KmSelectForm<PipeProcessInfo>();
        selectForm.SetItems( processes, x => x.ProcessKey );

        // Cancelling the selection dialog leaves the target process unchanged.
        if ( selectForm.ShowDialogAndDispose().Equals( DialogResult.OK ).Not() )
        {
            return;
        }

        var process = selectForm.SelectedValue;
        MultiLoadEqualizeConfig.TargetProcess = new( process );
        // Pushes the new process into the label through editor_ConfigToCtl.
        editor.Update( false );
    }

    private void btnRefleshGraph_Click( object sender, EventArgs e )
    {
        // A graph needs both a loaded process-end list and at least one checked row.
        if ( ProcessEnds.Count <= 0 || SelectedIndexes.Count <= 0 )
        {
            MsgBox.Show( ResStr( 68 ) );
            return;
        }

        // Blocks until the operations and overlay data are both read, after which NewResult
        // reflects the checked runs.
        GetGraphData( SelectedIndexes );
        // The tool filter is reset, so the redrawn graphs show every tool.
        SelectedToolNo = Tool.InvalidNo;
        foreach ( var ctrl in tab.ConditionCtrls )
        {
            ctrl.DisplayGraphItems.Clear();
            ctrl.DisplayGraphItems.AddRange( DisplayGraphItemList );
            // Prefers the trend whose type is Conveyor as the target load and otherwise falls back
            // to the first item. When the list is empty, tl is null and the combobox receives
            // null.
            var tl = ctrl.DisplayGraphItems.FirstOrDefault( x => (x.TrendInfo.TrendType?.Equals( CutResultTrendType.Conveyor )).GetValueOrDefault() ) ?? ctrl.DisplayGraphItems.FirstOrDefault();
            ctrl.SetTargetLoadCombobox( tl?.TrendInfo );
            GraphInit( ctrl );
            ctrl.SetResult( NewResult );
            ctrl.UpdateTargetLoadCombobox();
            ctrl.UpdatePrgCtrl();
            ctrl.GetGraph().ToolNo = Tool.InvalidNo;
            SelectedToolNo = ctrl.GetGraph().ToolNo;
            // Graph and highlights are drawn with the tool number just reset to InvalidNo, so
            // every valid sample is included.
            DrawMulitiResultGraph( ctrl, SelectedToolNo );
            ctrl.DrawLine();
            ctrl.GetGraph().DrawToolNo();
            // Tabs can be added only once a non-null result is loaded.
            tab.AddBtnEnabled = Result.IsNull.Not();
        }

        // Warns when fewer results were read than rows were checked.
        CheckGraphData();
    }

    private void btnSelectMcs_Click( object sender, EventArgs e )
    {
        // Only machines whose major type passes IsMc are offered, with the current target
        // preselected.
        var mc = SelectItem(
            Program.DbManager.GetMcList( false, true, false, false, true )
                .Where( x => x.MajorType.IsMc() ).ToList(), this, MultiLoadEqualizeConfig.TargetMc, true );

        // A null return, for example from a cancelled dialog, keeps the previous machine.
        if ( mc is null )
        {
            return;
        }

        MultiLoadEqualizeConfig.TargetMc = mc;
        editor.Update( false );
    }

    private Dictionary<int, LoadEqualizeResult> CalcResults()
    {
        // The reference line count comes from the first graph result's main program. Only results
        // whose main program has the same number of lines enter the maximum-value computation.
        var lastPrgLineCount = GetLastResultMainPrgNumberOfLines();
        var baseSelectedResults = GraphResults
            .Where( r => GetMainPrgNumberOfLines( r ) == lastPrgLineCount ).ToList();
        var firstResult = GraphResults.FirstOrDefault();
        // Builds one path result holding the maximum trend values across the matching results,
        // over all tools (InvalidNo), at the first result's target path.
        var baseMaxValuePathResult = firstResult.PathResults[firstResult.TargetPathNo]
            .GetMaxTrendValuePathResult( baseSelectedResults, Tool.InvalidNo, firstResult.TargetPathNo );

        var resultDict = new Dictionary<int, LoadEqualizeResult>();
        foreach ( var tabNo in tab.TabNos )
        {
            // Tab numbers are 1-based, so tab n maps to ConditionCtrls[n - 1].
            var calcRes = tab.ConditionCtrls[tabNo - 1].Result;
            var currPathRes = calcRes.PathResults[calcRes.TargetPathNo];
            // The tab's own path result is temporarily replaced by the maximum-value one so that
            // CalcProgram works on it. It is restored right after, leaving the tab's result
            // unchanged for later drawing. An exception inside CalcProgram would skip the restore.
            calcRes.PathResults[calcRes.TargetPathNo] = baseMaxValuePathResult;
            resultDict[tabNo] = tab.ConditionCtrls[tabNo - 1].CalcProgram();
            calcRes.PathResults[calcRes.TargetPathNo] = currPathRes;
        }

        return resultDict;
    }

    private bool CheckCondition( List<int> conditionIndexes, bool fileOutput = false )
    {
        // Keyed by tab number, and passed with the collected program names to the dialog below.
        var outInfos = new Dictionary<int, LoadEqualizeOutInfo>();
        var prgNames = new List<string>(); //出力してもいないし、演算で取得してもいないプログラムまで出力有無の工程確認をしないようにする
        foreach ( var i in conditionIndexes )
        {
            // Each tab reports its own errors and warnings, and contributes the program numbers it
            // would output.
            outInfos[i] = tab.ConditionCtrls[i - 1].CheckCondition();
            prgNames.AddRange( tab.ConditionCtrls[i - 1].OutputPrgNos() );
        }

        var conflictInfo = new Dictionary<string, Dictionary<int, List<int>>>();
        var outputTarget = new List<int>();
        //致命的なエラーがなければ、工程間でコードの競合する部分を確認しておく
        if ( outInfos.Any( x => x.Value.Error.Count > 0 ).Not() )
        {
            var resultDict = new Dictionary<int, LoadEqualizeResult>();
            foreach ( var i in conditionIndexes )
            {
                // Programs are computed only when no tab reported an error. They are used only to
                // detect conflicting code between conditions and to list the conditions in use.
                resultDict[i] = tab.ConditionCtrls[i - 1].CalcProgram();
            }

            conflictInfo = LoadEqualizeResult.ConflictConditions( resultDict );
            outputTarget = LoadEqualizeResult.UseConditionNo( resultDict );
        }

        if ( fileOutput.Not() )
        {
            // For a plain calculation with no errors, warnings or conflicts, the method returns
            // without any dialog. A main-program line-count mismatch shows one message naming the
            // start time of the first differing result, and the method still returns true.
            if ( outInfos.Values.Any( x => x.Error.Count > 0 || x.Warning.Count > 0 ).Not() &&
                 conflictInfo.Count == 0 )
            {
                var lineCount = GetLastResultMainPrgNumberOfLines();
                // The loop starts at 1 because index 0 is the reference result.
                for ( var i = 1; i < GraphResults.Count; i++ )
                {
                    var res = GraphResults[i];
                    var lc = GetMainPrgNumberOfLines( res );
                    if ( lineCount != lc )
                    {
                        MsgBox.Show( string.Format( ResStr( 77 ), res.BeginDate.Month, res.BeginDate.Day,
                            res.BeginDate.Hour, res.BeginDate.Minute ) );
                        return true;
                    }
                }

                return true;
            }
        }
        // Cleared before the check, so a failed or cancelled check leaves no stale comment info
        // for output.
        OutPgCommentInfo = null;
        //出力時はここでコメント確認の処理をかませる
        var args = new WorkMaterialSelectArgs
        {
            SelectItems = Program.DbManager.GetWorkMaterialList( true ),
            Categories = Program.DbManager.WorkMaterialCategorys
        };

        // A false result from the comment check aborts the whole operation.
        var (result, tmpOutPgCommentInfo) = CheckPrgCommentInfo(this, fileOutput, prgNames,Result,args);

        if ( result.Not() )
        {
            return false;
        }

        OutPgCommentInfo = tmpOutPgCommentInfo;
        // The dialog edits a copy of Config; only OK copies the changes back, so cancelling leaves
        // Config untouched.
        var newConfig = new LoadEqualizeConfig();
        newConfig.CopyFrom( Config );
        var res2 = new LoadEqualizeOutInfoForm
        {
            Config = newConfig,
            OutInfos = outInfos,
            IsFileOutput = fileOutput,
            OutputTarget = outputTarget,
            ConflictInfos = conflictInfo,
            PrgNames = prgNames
        }.ShowDialogAndDispose( this ).Equals( DialogResult.OK );
        if ( res2 )
        {
            Config.CopyFrom( newConfig );
        }

        return res2;
    }

    private void CheckGraphData()
    {
        // The counts differ when some checked runs produced no readable overlay data.
        if ( GraphResults.Count != SelectedIndexes.Count )
        {
            MsgBox.Show( ResStr( 69 ) );
        }
    }

    private void ConfigCtrlInit()
    {
        editor.Update( false );
    }

    private ProcessEndSearchCondition CreateSearchCondition()
    {
        var cond = new ProcessEndSearchCondition();
        var config = MultiLoadEqualizeConfig;

        // Exactly one machine ID is searched, that of the current target.
        cond.SelectedMcIdList = new() { config.TargetMc.McId };
        cond.FromDate = config.BeginDate;
        cond.ToDate = config.EndDate;
        return cond;
    }

    private void ctrl_Change( object sender, EventArgs e )
    {
        editor.Update();
    }

    private void CutResultMultiLoadEqualizeForm_FormClosed( object sender, FormClosedEventArgs e )
    {
        tab.CloseAllTabs();
    }

    private void CutResultMultiLoadEqualizeForm_Load( object sender, EventArgs e )
    {
        // Appends the machine name in brackets to the title only when one was set.
        if ( MachineName.IsNullOrEmpty().Not() )
        {
            Text = "{0}[{1}]".FormatStr( Text, MachineName );
        }

        editor.StartEnterToTab( this );
        ConfigCtrlInit();
        // ctrlResult needs Config before its Init call.
        ctrlResult.Config = Config;
        ctrlResult.Init();
        Init();
        editor.Update( false );
        // Runs in the background after the form is shown; UI work inside is marshalled with
        // Invoke.
        AsyncWork.StartNow( DisplayGraphWhenLoad );
    }

    private void DisplayGraphWhenLoad()
    {
        Skin.Progress( ResStr( 92 ), () =>
        {
            // The search runs off the UI thread, and its result is sorted newest start first.
            ProcessEnds = SearchTargetProcesses();
            ProcessEnds.Sort( ( x, y ) => y.StartDate.CompareTo( x.StartDate ) );
            // Makes the following editor update rebuild the process-end list.
            ProcessEndChanged = true;
            Invoke( () => { editor.Update( false ); } );
            var targetDate = MultiLoadEqualizeConfig.SelectedBeginDate;
            // Keeps runs that started on or before the saved begin date, newest first.
            var target = ProcessEnds.Where( x => x.StartDate <= targetDate )
                .OrderByDescending( x => x.StartDate ).ToList();
            // 最新5件固定
            if ( target.Count > 5 )
            {
                // For example, 8 matching runs are cut to the 5 newest.
                target.Resize( 5 );
            }

            Invoke( () => { SelectProcessDgv( target ); } );
            // Clicking refresh programmatically reuses the normal check and graph path for the
            // runs just checked.
            Invoke( btnRefleshGraph.PerformClick );
        } );
    }

    private void DrawMulitiResultGraph( LoadEqualizeConditionsCtrl ctrl, int toolNo )
    {
        var graph = ctrl.GetGraph();
        // Draws every loaded result for the given tool and trend type, using Operations to
        // classify samples.
        graph.DrawMultiDataGraph( GraphResults, toolNo, Operations, ctrl.TargetLoadType );
        var ctrlPrgView = ctrl.GetPrgCtrl();
        graph.HighLights.Clear();
        // Highlights are converted from the program view's date ranges into indexes within the
        // graph's date list.
        graph.GraphDateTimes = GetGraphDateTimes( NewResult );
        graph.HighlightIndexes = GetHighlightIndexes( ctrlPrgView );
        graph.DrawHighLight();
    }

    private void editor_ConfigToCtl( object sender, EventArgs e )
    {
        var config = MultiLoadEqualizeConfig;

        // Machine text is split over lines by the "\n" separator.
        lblMc.Text = config.TargetMc.McStr( "\n" );
        lblProcess.Text = config.TargetProcess.ToStr();

        dtpStart.Value = config.BeginDate;
        dtpEnd.Value = config.EndDate;
        // 工程日時グリッドの更新が必要
        if ( ProcessEndChanged )
        {
            var isChecks = new List<string>();
            foreach ( var endTime in ProcessEnds )
            {
                // Each row's text comes from a resource format filled with the run's start and end
                // times, and each row's tag is the matching ProcessEnd.
                isChecks.Add( string.Format( ResStr( 76 ), endTime.StartDate.ToYYMMDD_HHMMSS(), endTime.EndDate.ToYYMMDD_HHMMSS() ) );
            }

            processEndsCtrl.SetItems( isChecks, ProcessEnds );
            ProcessEndChanged = false;
        }
    }

    private void editor_CtlToConfig( object sender, EventArgs e )
    {
        var config = MultiLoadEqualizeConfig;
        // The time of day is dropped, so the range is whole days.
        config.BeginDate = dtpStart.Value.Date;
        config.EndDate = dtpEnd.Value.Date;
    }

    private void editor_Validate( object sender, EventArgs e )
    {
        MultiLoadEqualizeConfig.Validated();
    }

    private void GetGraphData( List<int> selectIndexes )
    {
        var selectedEnds = new List<ProcessEnd>();
        var dateList = new List<DateTime>();
        foreach ( var index in selectIndexes )
        {
            // Indexes refer to ProcessEnds positions, so that list must not change between the
            // check and this call.
            selectedEnds.Add( ProcessEnds[index] );
            var bDay = ProcessEnds[index].StartDate.Date;
            var eDay = ProcessEnds[index].EndDate.Date;
            // Collects the distinct days touched by the runs. A run that crosses midnight adds
            // both its start day and its end day.
            if ( dateList.Contains( bDay ).Not() )
            {
                dateList.Add( bDay );
            }

            if ( dateList.Contains( eDay ).Not() )
            {
                dateList.Add( eDay );
            }
        }

        // Operations and overlay data are read in parallel; WaitAll blocks until both finish.
        Task.WaitAll( new[]
        {
            Skin.Async( () => { RefreshOperations( dateList ); } ),
            Skin.Async( () =>
            {
                return GraphResults = CutResultFileReader.ReadOverlayData( MultiLoadEqualizeConfig.TargetMc,
                    selectedEnds, true );
            } )
        }.ToArray() );
    }

    private List<DateTime> GetGraphDateTimes( ICutResult res )
    {
        // Uses the trend type of the currently selected tab.
        var pathRes = res.PathResults[res.TargetPathNo];
        var selectedToolNo = SelectedToolNo;
        var tl = tab.ConditionCtrls[tab.SelectedTabIndex].TargetLoadType;
        var ret = pathRes.GetTrend( tl );
        // dtList holds one date per trend sample, and the valid indexes point into it.
        var dtList = ValidateIndexes( res, selectedToolNo, out var validindexes );
        ret = validindexes.Where( x => x <= ret.Count - 1 ).Select( x => ret[x] ).ToList();
        var dates = validindexes.Select( i => dtList[i] ).ToList();
        // The returned dates are sorted so that GetHighlightIndexes can scan them in time order.
        dates.InsertSort();
        return dates;
    }

    private List<KeyValuePair<int, int>> GetHighlightIndexes( LoadEqualizePrgCtrl ctrlPrgView )
    {
        var highLightItems = ctrlPrgView.HighLights;
        // Recomputes the graph dates with the current SelectedToolNo, so indexes match the drawn
        // graph.
        var graphDateTimes = GetGraphDateTimes( NewResult );

        var ret = new List<KeyValuePair<int, int>>();
        foreach ( var item in highLightItems )
        {
            var highLightBeginIndex = Int32.MinValue;
            var highLightEndIndex = Int32.MaxValue;
            // Finds the first sample at or after the highlight's begin and the first at or after
            // its end. MinValue and MaxValue remain when no sample qualifies.
            for ( var i = 0; i < graphDateTimes.Count; i++ )
            {
                var t = graphDateTimes[i];
                if ( t >= item.BeginDate && highLightBeginIndex == Int32.MinValue )
                {
                    highLightBeginIndex = i;
                }

                if ( t >= item.EndDate && highLightEndIndex == Int32.MaxValue )
                {
                    highLightEndIndex = i;
                }

                if ( highLightBeginIndex != Int32.MinValue && highLightEndIndex != Int32.MaxValue )
                {
                    break;
                }
            }

            // A range that falls on one sample is widened one step back. For example, dates 10:00,
            // 10:01 and 10:02 with begin and end both at 10:01 give (1,1), which becomes (0,1).
            if ( highLightBeginIndex == highLightEndIndex )
            {
                highLightBeginIndex--;
            }

            ret.Add( new( highLightBeginIndex, highLightEndIndex ) );
        }

        return ret;
    }

    private int GetLastResultMainPrgNumberOfLines()
    {
        return GetMainPrgNumberOfLines( GraphResults.FirstOrDefault() );
    }

    /// <summary>
    /// PrgCodes is indexed by path and then by main program number; the count is the main program's
    /// line count on the result's target path.
    /// </summary>
    private static int GetMainPrgNumberOfLines( CutResult res )
    {
        var selectedPathIndex = res.TargetPathNo;
        var mainPrgNo = res.MainPrgNoStr;
        return res.PrgCodes[selectedPathIndex][mainPrgNo].Count;
    }

    private void graph_ToolNoChange( object sender, EventArgs e )
    {
        if ( !(sender is CutGraph graph) )
        {
            return;
        }

        // Finds the tab whose graph raised the event by reference, then redraws that tab for the
        // new tool.
        var ctrl = tab.ConditionCtrls.FirstOrDefault( g => (object)g.GetGraph() == graph );
        SelectedToolNo = graph.ToolNo;
        DrawMulitiResultGraph( ctrl, SelectedToolNo );
        graph.DrawTargetLineForMultiEqualize();
    }

    private void GraphInit( LoadEqualizeConditionsCtrl ctrl )
    {
        var cut = ctrl.GetGraph().Graph;
        // A dummy series is added when the chart has none, so the axis settings below have a
        // series to act on.
        if ( cut.Series.Count == 0 )
        {
            cut.AddDummySeries();
        }

        cut.XAxis.Title.Visible = true;
        cut.XAxis.Title.Text = ResStr( 70 );
        cut.XAxis.Visible = true;
        cut.XAxis.Labels.Visible = true;
        // The 0 to 100 range is set, but Automatic is turned on further down, so the chart
        // computes the X range itself.
        cut.XAxis.Minimum = 0.0;
        cut.XAxis.Maximum = 100.0;
        cut.XAxis.Labels.DateTimeFormat = "HH:mm:ss";
        cut.XAxis.Increment = TimeSpan.FromSeconds( 1 ).ToDblForTChart();
        // Font sizes scale with the forced font rate; for example, a rate of 1.2 gives 12 points.
        cut.XAxis.Title.Font.SizeFloat = 10.0f * ControlMixIn.ForcedFontSizeRate;
        cut.XAxis.Labels.Font.SizeFloat = 10.0f * ControlMixIn.ForcedFontSizeRate;

        cut.XAxis.Automatic = true;

        cut.YAxis.Title.Font.SizeFloat = 10.0f * ControlMixIn.ForcedFontSizeRate;
        cut.YAxis.Labels.Font.SizeFloat = 10.0f * ControlMixIn.ForcedFontSizeRate;
        cut.YAxis.Minimum = 0.0;
        cut.YAxis.MaximumOffset = 5;
        cut.YAxis.MinimumOffset = 5;
        // The Y axis stays manual with a minimum of 0.
        cut.YAxis.Automatic = false;

        cut.Zoom.SetParam();
        cut.Panel.MarginBottom = 0;

        cut.Legend.Visible = true;
        cut.Legend.Font.SizeFloat = 9.0f * ControlMixIn.ForcedFontSizeRate;

        cut.Refresh();
    }

    private void Init()
    {
        try
        {
            // The finally block clears the flag even when InitTab throws.
            Initializing = true;
            tab.InitTab();
        }
        finally
        {
            Initializing = false;
        }
    }

    private void RefreshOperations( List<DateTime> dates )
    {
        // A new Operations object is filled first and then assigned, so readers never see a
        // half-read instance.
        var operation = new Operations();
        operation.Read( MultiLoadEqualizeConfig.TargetMc, dates );
        Operations = operation;
    }

    private List<ProcessEnd> SearchTargetProcesses()
    {
        var cond = CreateSearchCondition();
        var config = MultiLoadEqualizeConfig;
        // The search uses the selected process, wrapped as a PipeProcessInfo.
        var targetProcess = new PipeProcessInfo( config.TargetProcess );
        return Program.Service.SearchDwhProcessEnd( cond, targetProcess );
    }

    /// <summary>
    /// 工程日時の一覧にチェック
    /// </summary>
    private void SelectProcessDgv( List<ProcessEnd> selectEnds )
    {
        var selects = new List<bool>();
        // A row is checked when its tag is a ProcessEnd found in selectEnds by Contains; rows with
        // no ProcessEnd tag stay unchecked.
        for ( var i = 0; i < processEndsCtrl.ItemCount; i++ )
        {
            var pe = processEndsCtrl.GetTagOrDefault<ProcessEnd>( i );
            selects.Add( pe is not null && selectEnds.Contains( pe ) );
        }

        processEndsCtrl.SetChecks( selects );
    }

    private void tab_ConditionsCtrlCreated( object sender, LoadEqualizeConditionsCtrlEventArgs e )
    {
        // Wires each new tab to redraw through this form, and subscribes to its tool changes. The
        // subscription is removed in tab_ConditionsCtrlDisposed.
        e.Ctrl.UpdateControlNotification = UpdateControlNotification;

        GraphInit( e.Ctrl );
        e.Ctrl.GetGraph().ToolNoChange += graph_ToolNoChange;
        // A tab created after data is loaded is drawn at once; before that, only its chart is
        // initialised.
        if ( NewResult.IsNull.Not() )
        {
            e.Ctrl.UpdateControlStateForced();
            e.Ctrl.UpdatePrgCtrl();
            SelectedToolNo = e.Ctrl.GetGraph().ToolNo;
            DrawMulitiResultGraph( e.Ctrl, SelectedToolNo );
            e.Ctrl.DrawLine();
        }
    }

    private void tab_ConditionsCtrlDisposed( object sender, LoadEqualizeConditionsCtrlEventArgs e )
    {
        e.Ctrl.GetGraph().ToolNoChange -= graph_ToolNoChange;
    }

    private void UpdateControlNotification( LoadEqualizeConditionsCtrl sender )
    {
        // Before the first graph load, tab changes have nothing to redraw.
        if ( GraphResults == null )
        {
            return;
        }

        GraphInit( sender );
        // The Y-axis title follows the tab's target load name with its unit.
        sender.GetGraph().Graph.YAxis.Title.Text =
            sender.Config.TargetLoad.NameWithUnit;
        SelectedToolNo = sender.GetGraph().ToolNo;
        var loadEqualizePrgCtrl = sender.GetPrgCtrl();
        // The tab's selected spans are refreshed before redrawing, so the highlights match the
        // program view.
        sender.TargetSpans = loadEqualizePrgCtrl.SelectedSpans;
        DrawMulitiResultGraph( sender, SelectedToolNo );
        sender.DrawLine();
    }

    private List<DateTime> ValidateIndexes(ICutResult res, int selectedToolNo, out List<int> validindexes )
    {
        var dtList = res.GetDates( res.TrendInterval );
        var typeList = Operations.GetOperationTypes( dtList, res.TargetPathNo );
        // Keeps sample indexes whose operation type is not ContinuousError and passes
        // IsPrgExec(true).
        validindexes = typeList.Indexes()
            .Where( x => typeList[x].Equals( OperationType.ContinuousError ).Not() &&
                         typeList[x].IsPrgExec( true ) ).Select( x => x ).ToList();
        // With a specific tool selected, only samples running that tool are kept; InvalidNo keeps
        // all of them.
        if ( selectedToolNo != Tool.InvalidNo )
        {
            var toolNos = res.PathResults[NewResult.TargetPathNo].GetToolNos( dtList );
            var tnList = new List<int>();
            foreach ( var index in validindexes )
            {
                if ( toolNos[index] == selectedToolNo )
                {
                    tnList.Add( index );
                }
            }

            validindexes = tnList;
        }

        // The full date list is returned unfiltered, and callers select from it with validindexes.
        return dtList;
    }

    private void processEndsCtrl_GetButtonClick( object sender, EventArgs e )
    {
        var processEndList = new List<ProcessEnd>();
        Skin.Progress( ResStr( 73 ), () =>
        {
            processEndList = SearchTargetProcesses();
        } );
        // Replaces the list sorted newest start first, and flags it for the editor to rebuild the
        // rows.
        ProcessEnds = processEndList;
        ProcessEnds.Sort( ( x, y ) => y.StartDate.CompareTo( x.StartDate ) );
        ProcessEndChanged = true;
        editor.Update( false );
    }

    private static string ResStr( int no )
    {
        // Texts are looked up by number in the LoadEqualizeForm section of the string resources.
        return Program.ResStr.Get( "LoadEqualizeForm", no );
    }
}
