/*
 * Drives a screen for viewing and editing the process model of one machine and process, and for
 * managing the operation manual file attached to it. Init loads settings from the plugin config,
 * and Term writes them back and empties the download folder. SelectModel picks the process.
 * Refresh snapshots the configured machine and process, downloads the original and edited models,
 * asks which one to edit, loads matching manuals and last month's pause records, and rebuilds the
 * view model. UpdateMcProcessModel saves the shown model as edited, and every view model rebuild
 * raises SeqChanged.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;

using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.Mc;
using Ralvero.VALVARIO.KMLib.OperationForecasts;
using Ralvero.VALVARIO.ViewerPluginBase;

using GalleVio;
using GalleVio.ServiceArgses;
using GalleVio.SqlServerModel;
using GalleVio.AzureDb.SearchConditions;
using GalleVio.AzureDb.Plugin;

namespace Ralvero.VALVARIO.OperationForecastPlugin.McProcessModelEdit
{
    public class ModelEditSeq
    {
        internal ModelEditConfig Config { get; } = new ModelEditConfig();
        internal ModelEditFormVM ViewModel { get; } = new ModelEditFormVM();
        /// <summary>
        /// Filled from the viewer's machine list, keeping entries whose MajorType passes IsMc; the
        /// list is built once, on the first read of Value in GetMcInfosFunc.
        /// </summary>
        readonly Lazy<List<MachineInfo>> _allMcs;

        /// <summary>
        /// Starts with an empty handler, so OnSeqChanged can raise it without a null check.
        /// </summary>
        public event EventHandler SeqChanged = (e, i) => { };

        /// <summary>
        /// Chooses which downloaded model the view model shows; None means there is nothing to
        /// edit, and Refresh then skips loading pause records.
        /// </summary>
        private enum EditTargetType
        {
            None,
            Original,
            Edited
        }

        private EditTargetType _editTargetType;

        /// <summary>
        /// Set only by DownloadMcProcessModelInfos; either field may be null when the service has
        /// no such model.
        /// </summary>
        private McProcessModel _original;
        private McProcessModel _edited;

        /// <summary>
        /// Folder under the viewer's document path where OpenManual writes downloaded manuals; it
        /// is created on every access so callers can write into it, and Term clears it.
        /// </summary>
        private static DirectoryInfo DownloadDir
        {
            get
            {
                var dir = Program.Viewer.DocPath.ToDir().GetDirectory("OperationManuals");
                dir.Create();
                return dir;
            }
        }

        /// <summary>
        /// Snapshot of Config.Mc taken in Refresh; downloads, saves and manual operations use it,
        /// so later changes to Config have no effect until the next Refresh.
        /// </summary>
        readonly MachineInfo _selectedMc = new MachineInfo();
        readonly PipeProcessInfo _selectedProcess = new PipeProcessInfo();

        List<IProcessPause> _processPauseList = new List<IProcessPause>();
        List<OperationManualInfo> _manualInfos = new List<OperationManualInfo>();

        public ModelEditSeq()
        {
            _allMcs = Ralvero.Common.Data.Lazy.New(() => Program.Viewer.MachineInfos
                .Where(x => x.MajorType.IsMc()).ToList());
        }

        public void Init()
        {
            this.Config.CopyFrom(ViewerPlugin.Config.ModelEdit);
            OnSeqChanged();
        }

        public void Term()
        {
            ViewerPlugin.Config.ModelEdit.CopyFrom(this.Config);

            Skin.ExceptionIgnore(() => DownloadDir.Clear());
        }

        public void SelectModel()
        {
            // Models of the configured machine with ExecOrder 1 are reduced to one per process
            // key, sorted by process name, and each tuple's ExecOrder becomes its position in that
            // sorted list.
            var modelInfos = Skin.Progress(
                ResStr(1),
                () => ServiceFunc.GetMcProcessModelInfos(new SearchMcProcessModelInfoArgs
                {
                    McIds = new List<string> { this.Config.Mc.McId },
                    ExecOrder = 1
                })
                .Select(x => (
                    ProcessModelInfo: x,
                    ProcessInfo: x.ToProcessInfo()))
                .Distinct((x, y) => McProcessModelMixin.EqualsProcessInfoForModel(x.ProcessInfo, y.ProcessInfo),
                    x => x.ProcessInfo.ToProcessKeyForModel())
                .OrderBy(x => x.ProcessInfo.ProcessName)
                .ToList((x, i) => (ExecOrder: i, ProcessModelInfo: x.ProcessModelInfo, ProcessInfo: x.ProcessInfo)));

            if (modelInfos.Any())
            {
                var f = new KmSelectForm<(int ExecOrder, McProcessModelInfo ProcessModelInfo, PipeProcessInfo ProcessInfo)>()
                {
                    Width = 600
                };

                f.SetItems(
                    modelInfos,
                    x => x.ProcessInfo.ToProcessKeyForModel());
                // Preselects the entry matching the current config process; with no match the
                // default tuple is assigned.
                f.SelectedValue = modelInfos.FirstOrDefault(
                    x => McProcessModelMixin.EqualsProcessInfoForModel(x.ProcessInfo, this.Config.Process));

                if (f.ShowDialogAndDispose().Equals(DialogResult.OK))
                {
                    // A new PipeProcessInfo is built so the config does not hold the instance from
                    // the list.
                    this.Config.Process = new PipeProcessInfo(f.SelectedValue.ProcessInfo);
                }
            }
            else
            {
                // With no models for the machine, the user is told and the process selection is
                // reset to empty.
                MsgBox.Show(ResStr(2));
                this.Config.Process = new PipeProcessInfo();
            }

            OnSeqChanged();
        }

        public void Refresh()
        {
            // The snapshot must be taken before downloading, because DownloadMcProcessModelInfos
            // reads _selectedMc and _selectedProcess.
            Skin.Progress(ResStr(3), _ =>
            {
                this._selectedMc.CopyFrom(Config.Mc);
                _selectedProcess.CopyFrom(Config.Process);

                DownloadMcProcessModelInfos();
            });

            // SetEditTarget may open dialogs, so it runs after the progress block has finished.
            SetEditTarget();
            GetOperationManualInfos();
            // -1 clears any row selection left from the previous model.
            ViewModel.SelectedExecOrder = -1;
            // The view model is first shown without pause data; the pauses are loaded and merged
            // in afterwards.
            UpdateVM();

            if (_editTargetType == EditTargetType.None)
            {
                return;
            }

            Skin.Progress(ResStr(4), () =>
            {
                UpdateProcessPause();
                UpdateVM();
            });
        }

        /// <summary>
        /// With neither model the user is told and None stays; with both the user chooses, and
        /// cancelling also leaves None; with only one, that one is used.
        /// </summary>
        private void SetEditTarget()
        {
            _editTargetType = EditTargetType.None;

            if (_original == null && _edited == null)
            {
                MsgBox.Show(ResStr(5));
                return;
            }

            if (_original != null && _edited != null)
            {
                var f = new KmSelectForm<(EditTargetType Type, string Name)>
                {
                    Message = ResStr(6)
                };

                f.SetItems(new[]
                {
                    (EditTargetType.Original, ResStr(7).FormatStr(_original.ProcessStartDate.ToYYYYMMDD_HHMMSS())),
                    (EditTargetType.Edited, ResStr(8).FormatStr(_edited.EditedDate.ToYYYYMMDD_HHMMSS())),
                },
                x => x.Name);

                if (f.ShowDialogAndDispose().Equals(DialogResult.OK))
                {
                    this._editTargetType = f.SelectedValue.Type;
                }
            }
            else
            {
                if (_original != null) this._editTargetType = EditTargetType.Original;
                else if (_edited != null) this._editTargetType = EditTargetType.Edited;
            }
        }

        private void DownloadMcProcessModelInfos()
        {
            // Part number and process name narrow the search only when both are non-blank and the
            // process name is not one that McPrgInfo.IsDefaultProcess accepts; otherwise both are
            // sent as empty strings, so the search runs on the machine and main program alone.
            var hasProcessKeyInfo = !_selectedProcess.PartsNum.IsNullOrWhiteSpace() &&
                                    !_selectedProcess.ProcessName.IsNullOrWhiteSpace() &&
                                    !McPrgInfo.IsDefaultProcess(_selectedProcess.ProcessName);

            var serviceArgs = new SearchMcProcessModelInfoArgs
            {
                McIds = new List<string> { _selectedMc.McId },
                PartsNum = hasProcessKeyInfo ? _selectedProcess.PartsNum : "",
                ProcessName = hasProcessKeyInfo ? _selectedProcess.ProcessName : "",
                MainPrgNo = _selectedProcess.PrgName
            };

            // GetModel splits the returned rows into an original and an edited model, using the
            // same keys that were sent to the service.
            var modelInfos = ServiceFunc.GetMcProcessModelInfos(serviceArgs);

            (McProcessModel original, McProcessModel edited) = new McProcessModelCollection(modelInfos)
                .GetModel(serviceArgs.McIds.FirstOrDefault(), serviceArgs.PartsNum, serviceArgs.ProcessName, serviceArgs.MainPrgNo);

            this._original = original;
            this._edited = edited;
        }

        private void GetOperationManualInfos()
        {
            var infos = Program.Viewer.Service.GetOperationManualInfosByMcId(new List<string> { _selectedMc.McId });

            // Manuals are matched against the original model's process info, then the edited
            // model's, and an empty model is used when neither exists.
            var model = (_original ?? _edited) ?? new McProcessModel();

            _manualInfos = infos.Where(x => model.EqualsProcessInfo(x)).ToList();
        }

        private void UpdateProcessPause()
        {
            // Loads the selected machine's pause records from one month ago until now, sorted by
            // StartDate in ascending order, with no pause factor filter.
            var serviceArgs = new ProcessPauseSearchCondition
            {
                FromDate = DateTime.Now.AddMonths(-1),
                ToDate = DateTime.Now,
                Acending = true,
                SortColumn = "StartDate",
                McIdFilterEnabled = true,
                SelectedMcIdList = new List<string> { _selectedMc.McId },
                PauseFactorFilterEnabled = false
            };

            var pauseList = Program.Viewer.Service.SearchDwhProcessPause(serviceArgs, int.MaxValue, 0).ResultList;

            _processPauseList = pauseList.Cast<IProcessPause>().ToList();
        }

        private void UpdateVM()
        {
            ViewModel.MachineInfo = _selectedMc;

            // The view model gets a clone rather than the stored instance, and an empty model when
            // the target is None or the chosen model is null.
            ViewModel.ProcessModel = _editTargetType switch
            {
                EditTargetType.Original => _original?.Clone() ?? new McProcessModel(),
                EditTargetType.Edited => _edited?.Clone() ?? new McProcessModel(),
                _ => new McProcessModel()
            };

            ViewModel.ProcessPauseDic = CreateProcessPauseDic();

            // Only the first matching manual is shown; an empty OperationManualInfo stands for
            // none.
            ViewModel.OperationManualInfo = _manualInfos.FirstOrDefault(
                new OperationManualInfo());

            OnSeqChanged();

            // Maps the ExecOrder of each pause item in the model to the pause records of the same
            // block; the list may be empty.
            Dictionary<int, List<IProcessPause>> CreateProcessPauseDic()
            {
                var dic = new Dictionary<int, List<IProcessPause>>();

                foreach (var info in ViewModel.ProcessModel.Where(x => x.IsPauseData))
                {
                    var key = info.ExecOrder;

                    // 設備、プログラム番号、ブロック番号が同一のもの
                    var value = _processPauseList.Where(x => x.McId == info.McId)
                        .Where(x => x.NowPrgNo == info.PrgNo)
                        .Where(x => x.PrgRow == info.BlockNo)
                        .ToList();

                    // 品番、工程名、親プログラム番号が同一のもの
                    var filtered = value.Where(x =>
                            x.WorkPartsNo == info.PartsNum &&
                            x.ProcessName == info.ProcessName &&
                            x.MainPrgNo == info.MainPrgNo)
                        .ToList();

                    if (!filtered.Any())
                    {
                        // 親プログラム番号が同一のもの
                        filtered = value.Where(x => x.MainPrgNo == info.MainPrgNo).ToList();
                    }

                    // When two pause items share an ExecOrder, the later one overwrites the
                    // earlier entry.
                    dic[key] = filtered;
                }

                return dic;
            }
        }

        public void ChangeSelectedModelInfo(McProcessModelInfo selectedItem)
        {
            ViewModel.SelectedExecOrder = selectedItem.ExecOrder;

            OnSeqChanged();
        }

        public void UpdateMcProcessModel()
        {
            // All items get one shared timestamp and the Edited flag before saving; the model is
            // then reloaded and the target switched to Edited, so the screen shows the stored
            // version.
            Skin.Progress(ResStr(9), () =>
            {
                var model = ViewModel.ProcessModel;

                var editedDate = DateTime.Now;
                model.EditedDate = editedDate;
                model.Items.ForEach(x =>
                {
                    x.EditedDate = editedDate;
                    x.Edited = true;
                });

                ServiceFunc.UpdateMcProcessModel(model.Items);

                DownloadMcProcessModelInfos();

                _editTargetType = EditTargetType.Edited;
                UpdateVM();
            });
        }

        public List<MachineInfo> GetMcInfosFunc()
        {
            return _allMcs.Value;
        }

        /// <summary>
        /// Only one manual per process is kept: an existing one is deleted after confirmation
        /// before the new file is uploaded under the key of the snapshot process.
        /// </summary>
        public void AddManual(string filePath)
        {
            if (_manualInfos.Any())
            {
                if (MsgBox.Show(ResStr(10), ResStr(11), MsgBoxButtons.OKCancel) != MsgBoxButtons.OK)
                {
                    return;
                }

                // Silent delete skips the second prompt and the reload, because AddManual reloads
                // after the upload.
                DeleteManual(true);
            }

            var bytes = filePath.ToFile().ReadAllBytes();

            var manual = new OperationManual
            {
                OperationManualInfo = new OperationManualInfo
                {
                    McId = _selectedMc.McId,
                    PartsNum = _selectedProcess.PartsNum,
                    ProcessName = _selectedProcess.ProcessName,
                    MainPrgNo = _selectedProcess.PrgName,
                    FileName = Path.GetFileName(filePath),
                    Length = bytes.Length
                },
                Bytes = bytes
            };

            Program.Viewer.Service.AddOperationManual(manual);

            GetOperationManualInfos();
            UpdateVM();
            Toast.Show(ResStr(12));
        }

        /// <summary>
        /// Deletes every manual in _manualInfos; silent mode skips the confirmation, the reload and
        /// the toast.
        /// </summary>
        public void DeleteManual(bool isSilent = false)
        {
            if (!isSilent && MsgBox.Show(ResStr(13), ResStr(14)) != MsgBoxButtons.OK)
            {
                return;
            }

            Program.Viewer.Service.DeleteOperationManuals(this._manualInfos.ToList(x => x.Id));

            if (!isSilent)
            {
                GetOperationManualInfos();
                UpdateVM();
                Toast.Show(ResStr(15));
            }
        }

        public void OpenManual()
        {
            // Only the first manual is opened; it is downloaded into DownloadDir and the resulting
            // path is passed to Process.Start.
            if (!_manualInfos.Any()) return;

            var filePath = DownloadDir.GetFile(_manualInfos.First().FileName).ToUniqueName();

            var manual = Program.Viewer.Service.GetOperationManual(_manualInfos.First().Id);

            filePath.WriteAllBytes(manual.Bytes);

            System.Diagnostics.Process.Start(filePath.FullName);
        }

        private void OnSeqChanged()
        {
            SeqChanged(this, EventArgs.Empty);
        }

        /// <summary>
        /// Looks up a resource string by this class's name and a number.
        /// </summary>
        private static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(ModelEditSeq), no);
    }
}
