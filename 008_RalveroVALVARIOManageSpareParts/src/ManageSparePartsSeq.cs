/*
 * Runs the spare-parts management screen. It loads machine info, tracks the user's machine
 * selection and turns that selection into search keys by location and edit user. Search fills
 * SearchedInfos, keyed by record id; TableRows turns that cache into grid rows, and the store,
 * retrieve, delete and save operations update it in place after their service calls. ShowForm has
 * to run first, because it loads the config, the machines and the full-access ids and shows the
 * form. Closing the form writes the searched machine ids back to the plugin config.
 */
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Columns;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.Plugin;
using Ralvero.VALVARIO.ManageSpareParts.Forms;
using Ralvero.VALVARIO.ManageSpareParts.Properties;
using Ralvero.VALVARIO.ViewerPluginBase;
using GalleVio;
using GalleVio.AzureDb;
using GalleVio.AzureDb.SearchConditions;
using GalleVio.ServiceArgses;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.ManageSpareParts
{
    public class ManageSparePartsSeq
    {
        private ManageSparePartsForm Form { get; }

        public List<MachineInfo> SelectedMcs
        {
            get => _SelectedMcs;
            // Every assignment rebuilds SearchKeys from the new list. The selection must be
            // replaced, not changed in place, or the keys fall out of step with it.
            private set
            {
                _SelectedMcs = value;
                this.SearchKeys = _SelectedMcs.Select(CreateKey).Distinct().ToList();
            }
        }

        /// <summary>
        /// Counts distinct CountryCompanyFactory values among the keys, so two keys for the same
        /// factory but different users count once.
        /// </summary>
        public int SelectedCompanyCount => this.SearchKeys.Select(x => x.CountryCompanyFactory).Distinct().Count();

        public List<MachineInfo> SelectedMyMcs => this.SelectedMcs.Where(x => x.IsMyCompany).ToList();

        /// <summary>
        /// Lists the factories of the user's own-company machines that are also in the user's own
        /// country and company, without duplicates and sorted. AddParts needs at least one, and
        /// Edit mode passes them to the form.
        /// </summary>
        public List<string> SelectedMyFactories =>
            this.SelectedMyMcs.Where(x =>
                x.Country == MyCountry &&
                x.Company == MyCompany).Select(x => x.Factory)
             .Distinct().OrderBy().ToList();

        public Dictionary<string, bool> ClmVisibles => this.Config.ClmVisibles;

        /// <summary>
        /// Upper-cased so it lines up with the upper-cased EditUser that CreateKey puts into each
        /// search key.
        /// </summary>
        public string MyUserId => Program.Viewer.Service.UserLocationInfo.OperationUser.ToUpper();

        public string MyCountry => Program.Viewer.Service.UserLocationInfo.CountryName;

        public string MyCompany => Program.Viewer.Service.UserLocationInfo.CompanyName;

        private Image StoringImg { get; } = Resources.Storing.Invert();
        private Image RetrievingImg { get; } = Resources.Retrieving.Invert();
        /// <summary>
        /// This blank 16x16 bitmap takes the place of the storing or retrieving icon when that
        /// action is not allowed for a row.
        /// </summary>
        private Image DisableImg { get; } = new Bitmap(16, 16);

        public Config Config { get; } = new Config();
        public List<MachineInfo> Mcs { get; private set; } = new List<MachineInfo>();
        public List<string> FullAccessMcIds { get; private set; } = new List<string>();
        private List<MachineInfo> _SelectedMcs { get; set; } = new List<MachineInfo>();

        public List<ExpectablePartsKey> SearchKeys { get; private set; } = new List<ExpectablePartsKey>();
        /// <summary>
        /// Holds the machine ids as of the last completed search. These, not the current selection,
        /// are what get saved when the form closes.
        /// </summary>
        public List<string> SearchedMcIds { get; private set; } = new List<string>();
        public Dictionary<string, ExpendablePartsInfo> SearchedInfos { get; private set; } = new Dictionary<string, ExpendablePartsInfo>();

        public ManageSparePartsSeq()
        {
            this.Form = new ManageSparePartsForm(this);
        }

        public void ShowForm()
        {
            // The config must be copied before the selection is built below, because the selection
            // reads Config.SelectedMcIds.
            this.Config.CopyFrom(ViewerPlugin.Config);


            (this.Mcs, this.FullAccessMcIds) = Program.Viewer.DbManager.GetAllMcInfosAndFullAccessMcIds(true, false);

            this.Mcs = this.Mcs.Where(x => x.IsValidMc).ToList();

            // With no saved ids, every valid own-company machine is selected. Otherwise only saved
            // ids that still have full access are kept, so if none qualify the selection is empty.
            this.SelectedMcs =
                !this.Config.SelectedMcIds.Any() ? this.Mcs.Where(x => x.IsMyCompany).ToList()
                : this.Mcs.Where(x => this.FullAccessMcIds.Contains(x.McId) && this.Config.SelectedMcIds.Contains(x.McId)).ToList();

            // Set before any search so that closing without searching still keeps the starting
            // selection.
            this.SearchedMcIds = this.SelectedMcs.ToList(x => x.McId);


            this.Form.FormClosed += this.Form_FormClosed;
            Program.Viewer.AddChildForm(this.Form);
        }

        private void Form_FormClosed(object sender, FormClosedEventArgs e)
        {
            // The handler detaches itself, so each ShowForm leaves at most one attached handler
            // behind.
            this.Form.FormClosed -= this.Form_FormClosed;

            // A selection made through SelectMc but never searched is not saved, because only
            // SearchedMcIds is written here.
            this.Config.SelectedMcIds = this.SearchedMcIds;
            ViewerPlugin.Config.CopyFrom(this.Config);
        }
        public void SelectMc(IWin32Window owner)
        {
            if (!this.Mcs.Any())
            {
                Program.ThrowException(ResStr(1));
            }

            try
            {
                var res = new SelectMcByFactoryForm(this.Mcs, true).Show(owner, this.SelectedMcs);

                // A cancelled or empty pick keeps the previous selection, so SearchKeys stay
                // unchanged.
                if (res.Count <= 0) { return; }

                this.SelectedMcs = res;
            }
            catch (Exception x)
            {
                Program.SetErr(x);
            }
        }

        /// <summary>
        /// Without cancelable, results are stored directly inside the progress call and the method
        /// returns true. With cancelable, results are held in locals and stored only if the work
        /// finishes without a cancel request; otherwise the method returns false and the earlier
        /// results remain.
        /// </summary>
        public bool Search(bool cancelable = false)
        {
            if (!cancelable)
            {
                Skin.Progress(ResStr(2), () =>
                {
                    this.SearchedMcIds = this.SelectedMcs.ToList(x => x.McId);
                    this.SearchedInfos = getInfos();
                });

                return true;
            }

            bool done = false;
            Dictionary<string, ExpendablePartsInfo> searchedInfos = null;

            Skin.ForcedCancelableProgress(ResStr(2), args =>
            {
                searchedInfos = getInfos();

                if (args.CancellationPending) { return; }

                // This is set only after the cancellation check, so a search cancelled during the
                // service call is thrown away.
                done = true;
            });

            if (!done) { return false; }

            this.SearchedMcIds = this.SelectedMcs.ToList(x => x.McId);
            this.SearchedInfos = searchedInfos;

            return true;

            // Sends a copy of the current keys. ToDictionary throws if the service returns two
            // records with the same Id.
            Dictionary<string, ExpendablePartsInfo> getInfos() =>
                Program.Viewer.Service.SearchDwhExpendablePartsInfos(
                    new ExpendablePartsInfoSearchCondition() { Keys = this.SearchKeys.ToList() })
                .ToDictionary(x => x.Id, x => x);
        }

        private bool IsMyparts(ExpendablePartsInfo partsInfo) => partsInfo.IsSameUser(this.MyUserId);

        /// <summary>
        /// Builds a new list on every access. Each record is cloned into a row, its target machines
        /// are resolved against the selected machines by McId, and the names are joined with
        /// commas.
        /// </summary>
        public SortableBindingList<ExpendablePartsInfoTableColumns> TableRows =>
            new SortableBindingList<ExpendablePartsInfoTableColumns>(
                this.SearchedInfos.Values.ToList(info =>
                {
                    var res = info.Clone<ExpendablePartsInfoTableColumns>();

                    var mcDict = SelectedMcs.ToDictionary(mc => mc.McId, mc => (MachineInfoKey)mc);
                    res.TargetMcNames = info.GetTargetMcs(mcDict).Select(x => x.Name).JoinStr(",");

                    // The icon rules match the checks in DoStoringOrRetrieving. For example, the
                    // user's own record with empty stock shows the storing icon and a blank
                    // retrieving icon.
                    res.StoringImg = !this.IsMyparts(info) || info.IsFullStock ? this.DisableImg : this.StoringImg;
                    res.RetrievingImg = !this.IsMyparts(info) || info.IsEmptyStock ? this.DisableImg : this.RetrievingImg;
                    return res;
                }
                ));

        public static ExpectablePartsKey CreateKey(MachineInfo mcInfo) =>
            new ExpectablePartsKey()
            {
                Country = mcInfo.Country,
                Company = mcInfo.Company,
                Factory = mcInfo.Factory,
                UserId = mcInfo.EditUser.ToUpper()
            };

        /// <summary>
        /// Returns false without calling the service for an unknown id, someone else's record,
        /// storing into full stock, or retrieving from empty stock. A dialog that is not OK, or an
        /// entered count of 0, also ends here.
        /// </summary>
        public bool DoStoringOrRetrieving(string infoId, bool isStoring)
        {
            if (!this.SearchedInfos.TryGetValue(infoId, out var info))
            {
                return false;
            }

            if (!this.IsMyparts(info) ||
                (isStoring && info.IsFullStock) ||
                (!isStoring && info.IsEmptyStock))
            {
                return false;
            }

            var form = new StoringOrRetrievingForm();
            form.Init(info, isStoring);
            form.ShowDialogAndDispose();

            if (form.DialogResult.IsNotOk() || form.Count == 0)
            {
                return false;
            }

            var res = new StoreOrRetrieveExpendablePartsResult();

            if (Skin.Progress(
                $"{(isStoring ?
                    ResStr(3) :
                    ResStr(31))}",
                () => Skin.ExceptionResult(() => res = Program.Viewer.Service.StoreOrRetrieveExpendableParts(
                    new StoreOrRetrieveExpendablePartsArgs() { ExpendableId = infoId, Count = form.Count, IsStoring = isStoring }))) &&
                res.Err == StoreOrRetrieveExpendablePartsErr.None)
            {
                // On success the cached record is replaced with the server's latest state, so the
                // next TableRows read shows the new stock.
                this.SearchedInfos[infoId] = res.LatestInfo;
                return true;
            }

            // Picks the pair of direction words used in the OutOfRange message, with the order
            // depending on isStoring.
            var inout = !isStoring ?
                (ResStr(6), ResStr(7)) : (ResStr(4), ResStr(5));

            // OutOfRange counts as success: a message is still shown, built from the latest stock,
            // one direction word, the requested count and the other direction word, and the cache
            // takes LatestInfo. Every other error returns false and leaves the cache as it was.
            var (isSucceed, msgStr) = res.Err switch
            {
                StoreOrRetrieveExpendablePartsErr.Exception => (false, ResStr(8)),
                StoreOrRetrieveExpendablePartsErr.AccessingFailed => (false, ResStr(9)),
                StoreOrRetrieveExpendablePartsErr.OutOfRange =>
                    (true, string.Format(ResStr(10), res.LatestInfo.Stock, inout.Item2, form.Count, inout.Item1)),
                _ => (false, ResStr(11)),
            };

            Program.ShowErrMsgBoxAsync(msgStr);

            if (isSucceed)
            {
                this.SearchedInfos[infoId] = res.LatestInfo;
            }

            return isSucceed;
        }

        public bool SelectVisibleColumn(IWin32Window owner, List<string> visibleClms)
        {
            // Marks the columns the grid shows now as visible before the dialog opens, so the
            // dialog starts from what is on screen. Columns that are hidden or always shown cannot
            // be selected.
            visibleClms.ForEach(x => this.ClmVisibles[x] = true);
            var selectableMembers = ExpendablePartsInfoTableColumns.GetInfos().Where(x => !x.IsInvisible && !x.FixShow).ToList(x => x.Member);

            return CommonColumnVisibleSelectForm.SelectAndReflectSettingsWithOk(owner, selectableMembers, this.ClmVisibles);
        }

        public bool Delete(string selectedInfoId)
        {
            if (!this.SearchedInfos.TryGetValue(selectedInfoId, out var info))
            {
                return false;
            }

            if (!this.IsMyparts(info))
            {
                Program.ShowErrMsgBox(ResStr(12), MsgBoxButtons.OK);
                return false;
            }

            var res = new DeleteExpendablePartsInfoResult();
            // PartsNotFound counts as success: the record is already gone on the server, so the
            // local entry is removed as well.
            var isDeleteSucceed = Skin.Progress(ResStr(13), () => Skin.ExceptionResult(() =>
                res = Program.Viewer.Service.DeleteExpendablePartsInfo(new DeleteExpendablePartsInfoArgs
                { ExpendableId = selectedInfoId }))) &&
                res.Err is DeleteExpendablePartsInfoErr.None or DeleteExpendablePartsInfoErr.PartsNotFound;

            if (isDeleteSucceed)
            {
                this.SearchedInfos.Remove(selectedInfoId);
                return true;
            }

            // AccessingFailed has its own message; every other failure, including one where the
            // progress call itself failed, gets the general one.
            Program.ShowErrMsgBox(
                res.Err == DeleteExpendablePartsInfoErr.AccessingFailed ?
                    ResStr(14) :
                    ResStr(15),
                MsgBoxButtons.OK);

            return false;
        }

        public bool EditOrView(string selectedInfoId)
        {
            if (!this.SearchedInfos.TryGetValue(selectedInfoId, out var info))
            {
                return false;
            }

            var form = new ExpendablePartsInfoVariableForm(this);

            // Someone else's record opens read-only, with the selected machines whose EditUser
            // matches the record's user and no factories. The user's own record opens for editing
            // with their own machines and factories.
            var (mode, mcs, factories) =
                !this.IsMyparts(info) ?
                    (ExpendablePartsInfoVariableFormMode.View,
                     this.SelectedMcs.Where(x => info.IsSameUser(x.EditUser)).ToList(), null) :
                    (ExpendablePartsInfoVariableFormMode.Edit,
                     this.SelectedMyMcs, this.SelectedMyFactories);

            form.Init(mode, info, mcs, factories);

            return form.ShowDialogAndDispose(this.Form).IsOk();
        }

        public bool AddParts()
        {
            if (!this.SelectedMyFactories.Any())
            {
                Program.ThrowException(ResStr(16));
            }

            var form = new ExpendablePartsInfoVariableForm(this);
            // The new record starts with the current operation user, the same id IsMyparts
            // compares against, along with the user's country and company, the default currency
            // and the configured mail address.
            form.Init(
                ExpendablePartsInfoVariableFormMode.Add,
                new ExpendablePartsInfo()
                {
                    UserId = this.MyUserId,
                    CurrencySymbol = ExpendablePartsInfo.DefaultCurrencySymbol,
                    Country = MyCountry,
                    Company = MyCompany,
                    WarehouseManagerMailAddress = Program.Viewer.Config.UserMailAddress
                },
                this.SelectedMyMcs,
                this.SelectedMyFactories);


            return form.ShowDialogAndDispose(this.Form).IsOk();
        }

        public bool AddOrEdit(ExpendablePartsInfo info, FileInfo specPdfFile)
        {
            if (!this.IsMyparts(info)) { return false; }

            // Takes up to five of the user's selected machines at the record's exact location,
            // newest operation write date first. With seven matches, only the five most recent ids
            // are kept.
            info.ComplementaryMcIds = this.SelectedMyMcs
                .Where(x => x.Country == info.Country && x.Company == info.Company && x.Factory == info.Factory)
                .OrderByDescending(x => x.GetOperationWriteUtcDate())
                .Take(5).ToList(x => x.McId);

            // Applies to a newly chosen PDF: there is no file id yet, but a name is set and a file
            // was passed. The file is checked again before it is read, and if it has disappeared
            // the name and id are cleared and the save stops.
            if (FileExistsWhenEditing())
            {
                specPdfFile.Refresh();
                if (!specPdfFile.Exists)
                {
                    info.SpecPdfFileId = info.SpecPdfFileName = "";
                    Program.ShowErrMsgBox(ResStr(17));

                    return false;
                }
            }

            // A record id already in the cache means an update; any other id is sent as a new
            // record.
            bool willEdit = this.SearchedInfos.ContainsKey(info.Id);
            if (willEdit)
            {
                (bool isSucceed, bool isShowMsg) = this.CheckEditedDate(info);
                // Returns isShowMsg, which is true only when the user declined to overwrite and
                // the cache now holds the server's version, so the caller still sees a change.
                if (!isSucceed) { return isShowMsg; }
            }

            UpdateExpendablePartsInfoResult updateRes = new UpdateExpendablePartsInfoResult();
            if (Skin.Progress(ResStr(18), () => Skin.ExceptionResult(() =>
            {
                var web = Program.Viewer.Service;

                var args = new UpdateExpendablePartsInfoArgs()
                {
                    IsNewInfo = !willEdit,
                    Info = info,
                    SpecPdfFileBytes = specPdfFile?.ReadAllBytes() ?? new byte[0]
                };

                updateRes = web.UpdateExpendablePartsInfo(args);
            })) && updateRes.IsOk)
            {
                this.SearchedInfos[info.Id] = updateRes.LatestInfo;
                return true;
            }

            // Only Exception and AccessingFailed have their own messages; everything else uses the
            // general one.
            string msg = updateRes.Err switch
            {
                UpdateExpendablePartsInfoErr.Exception => ResStr(19),
                UpdateExpendablePartsInfoErr.AccessingFailed => ResStr(20),
                _ => ResStr(21),
            };

            Program.ShowErrMsgBox(msg);
            return false;


            bool FileExistsWhenEditing() =>
                info.SpecPdfFileId.IsNullOrWhiteSpace() && !info.SpecPdfFileName.IsNullOrWhiteSpace() && specPdfFile is not null;
        }

        /// <summary>
        /// Returns (true, false) to go ahead when the check passes or the user agrees to overwrite.
        /// Returns (false, false) after showing an error when the check fails. Returns (false,
        /// true) when the user declines, after loading the server's latest record into the cache.
        /// </summary>
        private (bool isSucceed, bool isShowMsg) CheckEditedDate(ExpendablePartsInfo info)
        {
            var checkRes = new CheckExpendablePartsInfoEditedDateResult();
            if (Skin.Progress(ResStr(22),
                () => Skin.ExceptionResult(() =>
                    checkRes = Program.Viewer.Service.CheckExpendablePartsInfoEditedDate(
                        new CheckExpendablePartsInfoEditedDateArgs()
                        {
                            ExpendableId = info.Id,
                            CurrentLastEditedDate = info.LastEditedDate
                        })
                )) && checkRes.IsOk)
            {
                return (true, false);
            }

            // Only a Differences result asks the user; every other failure, including a failed
            // progress call, just shows an error and stops the save.
            if (checkRes.Err != CheckExpendablePartsInfoEditedDateErr.Differences)
            {
                string msg = checkRes.Err switch
                {
                    CheckExpendablePartsInfoEditedDateErr.Exception => ResStr(23),
                    CheckExpendablePartsInfoEditedDateErr.AccessingFailed => ResStr(24),
                    _ => ResStr(25)
                };

                Program.ShowErrMsgBox(msg);
                return (false, false);
            }

            // The prompt joins five resource lines with newlines, with an empty line making a
            // blank gap between the first two and the last two.
            if (MsgBox.Show(
                new List<string>
                {
                        ResStr(26),
                        ResStr(27),
                        "",
                        ResStr(28),
                        ResStr(29)
                }
                .JoinStr("\n"),
                ResStr(30),
                MsgBoxButtons.Yes | MsgBoxButtons.No) == MsgBoxButtons.Yes)
            {
                return (true, false);
            }

            // Replaces the stale cached record with the server's version so the user sees the
            // other edit.
            this.SearchedInfos[info.Id] = checkRes.LatestInfo;
            return (false, true);
        }

        /// <summary>
        /// Fetches the numbered string from the ManageSparePartsSeq section of the plugin's
        /// resource strings.
        /// </summary>
        private static string ResStr(int no) => ViewerPlugin.ResStr.Get("ManageSparePartsSeq", no);
    }
}
