/*
 * Holds the photo search filters: a date range, sort settings, and for each attribute an enable
 * flag with its selected values, plus timing flags and a drive recorder flag. The constructor
 * registers every property with its default in an INI flow, which ReadInner and WriteInner use.
 * Valid rejects an enabled filter that has nothing selected. GetWheres turns the date range, the
 * given machine IDs and each enabled filter into SQL WHERE fragments.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Ralvero.Common.Data;
using GalleVio.AzureDb.SearchConditions.Plugin;
using GalleVio.SqlServerModel;
using GalleVio.WcfClass;

namespace GalleVio.AzureDb.SearchConditions
{
    /// <summary>
    /// 写真の検索条件を格納するクラスです。
    /// </summary>
    public class PhotoSearchCondition : ConfigBase, IWorkPartsNoCondition, IProcessNameCondition, IUserOperationInfo, IHistoryExportCondition,
        IMcIdSelectableCondition, ISortableCondition, IDateRangeCondition, IProcessFilterCondition
    {
        public string OperationFormName
            => MessageType.Photo.Name();

        private IniFlow<PhotoSearchCondition> Flow { get; }
        /// <summary>
        /// Both dates start as today, giving a single-day range until changed.
        /// </summary>
        public DateTime FromDate
        {
            get;
            set;
        } = DateTime.Today;

        public DateTime ToDate
        {
            get;
            set;
        } = DateTime.Today;

        public bool Acending
        {
            get;
            set;
        }

        /// <summary>
        /// The sort column starts as "Date", the same name GetWheres filters on.
        /// </summary>
        public string SortColumn
        {
            get;
            set;
        } = "Date";

        /// <summary>
        /// Checked only by Valid. GetWheres adds the machine clause from its mcIds argument no
        /// matter what this flag and SelectedMcIdList hold.
        /// </summary>
        public bool McIdFilterEnabled
        {
            get;
            set;
        }
        public List<string> SelectedMcIdList
        {
            get;
            set;
        } = new List<string>();

        public bool WorkIdFilterEnabled
        {
            get;
            set;
        }
        /// <summary>
        /// Unlike SelectedMcIdList, this list and the ones below have no initializer. Valid's
        /// null-or-empty checks also cover a null list.
        /// </summary>
        public List<string> SelectedWorkIdList
        {
            get;
            set;
        }

        public bool WorkPartsNoFilterEnabled
        {
            get;
            set;
        }
        public List<string> SelectedWorkPartsNoList
        {
            get;
            set;
        }

        public bool WorkPartsNameFilterEnabled
        {
            get;
            set;
        }
        public List<string> SelectedWorkPartsNameList
        {
            get;
            set;
        }

        public bool ProcessNameFilterEnabled
        {
            get;
            set;
        }
        public List<string> SelectedProcessNameList
        {
            get;
            set;
        }

        public bool ToolNoFilterEnabled
        {
            get;
            set;
        }
        public List<int> SelectedToolNoList
        {
            get;
            set;
        }

        public bool ToolNameFilterEnabled
        {
            get;
            set;
        }
        public List<string> SelectedToolNameList
        {
            get;
            set;
        }

        public bool MainProgramFilterEnabled
        {
            get;
            set;
        }
        public List<string> SelectedMainProgramList
        {
            get;
            set;
        }

        public bool CameraNameFilterEnabled
        {
            get;
            set;
        }
        public List<string> SelectedCameraNameList
        {
            get;
            set;
        }

        /// <summary>
        /// Master switch for the six When flags below. When it is on, a photo matches if any
        /// checked When column is 1.
        /// </summary>
        public bool TimingFilterEnabled
        {
            get;
            set;
        }
        public bool WhenMacroChangedEnabled
        {
            get;
            set;
        }
        public bool WhenProcessEndEnabled
        {
            get;
            set;
        }
        public bool WhenPauseEnabled
        {
            get;
            set;
        }
        public bool WhenAlarmEnabled
        {
            get;
            set;
        }
        public bool WhenAiAlarmEnabled
        {
            get;
            set;
        }
        public bool WhenDataChangedEnabled
        {
            get;
            set;
        }


        /// <summary>
        /// When on, GetWheres matches only photos whose IsDriveRecorder equals
        /// SelectedIsDriveRecorder.
        /// </summary>
        public bool IsDriveRecorderFilterEnabled
        {
            get;
            set;
        }
        /// <summary>
        /// Read only when IsDriveRecorderFilterEnabled is on; it starts as true both here and in
        /// the flow.
        /// </summary>
        public bool SelectedIsDriveRecorder
        {
            get;
            set;
        } = true;

        /// <summary>
        /// Each Flow.Add registers a property with a default value. The two dates are the only
        /// entries that also pass false.
        /// </summary>
        public PhotoSearchCondition()
        {
            Flow = new IniFlow<PhotoSearchCondition>(this);
            Flow.Add(x => x.FromDate, DateTime.Today, false);
            Flow.Add(x => x.ToDate, DateTime.Today, false);
            Flow.Add(x => x.Acending, true);
            Flow.Add(x => x.SortColumn, "Date");

            Flow.Add(x => x.McIdFilterEnabled, false);
            Flow.Add(x => x.SelectedMcIdList, new List<string>());

            Flow.Add(x => x.WorkIdFilterEnabled, false);
            Flow.Add(x => x.SelectedWorkIdList, new List<string>());

            Flow.Add(x => x.WorkPartsNoFilterEnabled, false);
            Flow.Add(x => x.SelectedWorkPartsNoList, new List<string>());

            Flow.Add(x => x.WorkPartsNameFilterEnabled, false);
            Flow.Add(x => x.SelectedWorkPartsNameList, new List<string>());

            Flow.Add(x => x.ProcessNameFilterEnabled, false);
            Flow.Add(x => x.SelectedProcessNameList, new List<string>());

            Flow.Add(x => x.ToolNoFilterEnabled, false);
            Flow.Add(x => x.SelectedToolNoList, new List<int>());

            Flow.Add(x => x.ToolNameFilterEnabled, false);
            Flow.Add(x => x.SelectedToolNameList, new List<string>());

            Flow.Add(x => x.MainProgramFilterEnabled, false);
            Flow.Add(x => x.SelectedMainProgramList, new List<string>());

            Flow.Add(x => x.CameraNameFilterEnabled, false);
            Flow.Add(x => x.SelectedCameraNameList, new List<string>());

            Flow.Add(x => x.TimingFilterEnabled, false);
            Flow.Add(x => x.WhenMacroChangedEnabled, false);
            Flow.Add(x => x.WhenProcessEndEnabled, false);
            Flow.Add(x => x.WhenPauseEnabled, false);
            Flow.Add(x => x.WhenAlarmEnabled, false);
            Flow.Add(x => x.WhenAiAlarmEnabled, false);
            Flow.Add(x => x.WhenDataChangedEnabled, false);

            Flow.Add(x => x.IsDriveRecorderFilterEnabled, false);
            Flow.Add(x => x.SelectedIsDriveRecorder, true);
        }

        protected override bool ReadInner(IniBase ini)
            => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all)
            => Flow.Write(ini, all);

        /// <summary>
        /// Nothing is normalised here; consistency is reported by Valid rather than repaired.
        /// </summary>
        public override void Validate()
        {
        }

        /// <summary>
        /// False when an enabled list filter has nothing selected, or when the timing filter is on
        /// with none of its six flags set. Otherwise true, including when every filter is off.
        /// </summary>
        public bool Valid
        {
            get
            {
                if (McIdFilterEnabled && SelectedMcIdList.IsNullOrEmpty())
                    return false;
                if (WorkIdFilterEnabled && SelectedWorkIdList.IsNullOrEmpty())
                    return false;
                if (WorkPartsNoFilterEnabled && SelectedWorkPartsNoList.IsNullOrEmpty())
                    return false;
                if (WorkPartsNameFilterEnabled && SelectedWorkPartsNameList.IsNullOrEmpty())
                    return false;
                if (ProcessNameFilterEnabled && SelectedProcessNameList.IsNullOrEmpty())
                    return false;
                if (ToolNoFilterEnabled && SelectedToolNoList.IsNullOrEmpty())
                    return false;
                if (ToolNameFilterEnabled && SelectedToolNameList.IsNullOrEmpty())
                    return false;
                if (MainProgramFilterEnabled && SelectedMainProgramList.IsNullOrEmpty())
                    return false;
                if (CameraNameFilterEnabled && SelectedCameraNameList.IsNullOrEmpty())
                    return false;
                if (TimingFilterEnabled &&
                    !WhenMacroChangedEnabled &&
                    !WhenProcessEndEnabled &&
                    !WhenPauseEnabled &&
                    !WhenAlarmEnabled &&
                    !WhenAiAlarmEnabled &&
                    !WhenDataChangedEnabled)
                    return false;

                return true;
            }
        }

        /// <summary>
        /// Builds one clause per enabled filter, in a fixed order, after the fixed date and machine
        /// clauses. Joining the clauses is left to the caller.
        /// </summary>
        public IList<string> GetWheres(Dictionary<DataAttributeKey, List<string>> mcIds)
        {
            var whereStrList = new List<string>();
            // FromDate is inclusive. When ToDate is a midnight value, comparing against the next
            // midnight includes its whole day: with both dates set to today, any time today
            // matches but tomorrow's midnight does not.
            whereStrList.Add("Date >= @FromDate");
            whereStrList.Add("Date < DATEADD(day, 1, @ToDate)");
            // The machine clause is always added, built by DbHelper from mcIds using the
            // DataAttributeStr name.
            whereStrList.Add(DbHelper.CreateWhereStr("McId", nameof(DataAttributeKey.DataAttributeStr), mcIds));

            if (WorkIdFilterEnabled)
            {
                // Work IDs, part names, process names, main programs and camera names all use the
                // general LIKE builder, each with its own column.
                whereStrList.Add(DbHelper.GenerateLikeStatement("WorkId", SelectedWorkIdList));
            }

            if (WorkPartsNoFilterEnabled)
            {
                // Work parts numbers go through their own DbHelper builder instead of the general
                // LIKE builder.
                whereStrList.Add(DbHelper.GenerateLikeStatementForWorkPartsNo("WorkPartsNo", SelectedWorkPartsNoList));
            }

            if (WorkPartsNameFilterEnabled)
            {
                whereStrList.Add(DbHelper.GenerateLikeStatement("WorkPartsName", SelectedWorkPartsNameList));
            }

            if (ProcessNameFilterEnabled)
            {
                whereStrList.Add(DbHelper.GenerateLikeStatement("ProcessName", SelectedProcessNameList));
            }

            if (ToolNoFilterEnabled)
            {
                // Tool numbers are integers, so the list builder is given int explicitly. Tool
                // names also use the list builder rather than GenerateLikeStatement.
                whereStrList.Add(DbHelper.GenerateLikeStatementForList<int>("ToolNo", SelectedToolNoList));
            }

            if (ToolNameFilterEnabled)
            {
                whereStrList.Add(DbHelper.GenerateLikeStatementForList("ToolName", SelectedToolNameList));
            }

            if (MainProgramFilterEnabled)
            {
                // The main program filter targets the MainPrgNo column.
                whereStrList.Add(DbHelper.GenerateLikeStatement("MainPrgNo", SelectedMainProgramList));
            }

            if (CameraNameFilterEnabled)
            {
                whereStrList.Add(DbHelper.GenerateLikeStatement("CameraName", SelectedCameraNameList));
            }

            // Checked timing flags are ORed inside parentheses, so the group acts as one condition
            // beside the others. With macro change and alarm checked this gives "(WhenMacroChanged
            // = 1 OR WhenAlarm = 1)".
            if (TimingFilterEnabled)
            {
                var timingList = new List<string>();
                if (WhenMacroChangedEnabled)
                    timingList.Add("WhenMacroChanged = 1");
                if (WhenProcessEndEnabled)
                    timingList.Add("WhenProcessEnd = 1");
                if (WhenPauseEnabled)
                    timingList.Add("WhenPause = 1");
                if (WhenAlarmEnabled)
                    timingList.Add("WhenAlarm = 1");
                if (WhenAiAlarmEnabled)
                    timingList.Add("WhenAiAlarm = 1");
                if (WhenDataChangedEnabled)
                    timingList.Add("WhenDataChanged = 1");

                if (timingList.Any())
                {
                    whereStrList.Add($"({timingList.JoinStr(" OR ")})");
                }
                else
                {
                    // With no timing flag checked, "0 = 1" is never true, so the enabled timing
                    // filter matches no rows instead of being ignored.
                    whereStrList.Add("0 = 1");
                }
            }

            if (IsDriveRecorderFilterEnabled)
            {
                // The flag is written into the SQL text through To01, not passed as a parameter.
                whereStrList.Add($"IsDriveRecorder = {SelectedIsDriveRecorder.To01()}");
            }

            // With every filter off, the list still holds three clauses: the two date bounds and
            // the machine clause.
            return whereStrList;
        }
    }
}
