/*
 * Shows process-completion records in a grid with a check column, and exports the quality-data
 * file of each checked record into a folder the user picks. Values is bound as the grid's data
 * source on Load, and the output button maps grid row i back to item i of that list. Output runs
 * in two progress phases through Program.Service: first it finds each record's file and builds a
 * record-to-path dictionary, then it reads those files into Program.QualityDataSaveDir and copies
 * each into a per-record subfolder. The chosen folder is saved as the next starting folder.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.IO;
using System.Reflection;
using System.Windows.Forms;

using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Common.UI;

using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.KMV.DataSources;

namespace Ralvero.VALVARIO.KMV.Forms
{
    /// <summary>
    /// 品質データEXCEL一括ダウンロードダイアログ
    /// </summary>
    public partial class QualityExcelDlForm : Ralvero.VALVARIO.KMLib.Forms.KmDialogBase, GalleVio.IUserOperationInfo
    {
        /// <summary>
        /// 表示終了日を表示するか
        /// </summary>
        public bool WillDisplayEndDateClm { get; set; } = true;

        /// <summary>
        /// ダウンロード対象加工工程完了ファイルのリスト
        /// </summary>
        public List<ProcessEndColumns> Values
        {
            // Read only when the grid is built on Load, so later assignments don't refresh the
            // grid.
            get;
            set;
        }

        /// <summary>
        /// 初期化
        /// </summary>
        public QualityExcelDlForm()
        {
            InitializeComponent();

            this.ChangeFont();

            Ralvero.VALVARIO.KMLib.Controls.Gui.Init(this);

            // Replaces the designer captions with this form's resource strings, looked up by
            // number through ResStr.
            btnClose.Text = ResStr(5);
            btnOut.Text = ResStr(6);
            Text = ResStr(8);
        }


        private static string ResStr(int no)
        {
            return Program.ResStr.Get(nameof(QualityExcelDlForm), no);
        }

        private GridDisplayAttribute GetAttribute(string propatyName)
        {
            // Returns null when the property carries no GridDisplayAttribute.
            return Attribute.GetCustomAttribute(typeof(ProcessEndColumns).GetProperty(propatyName), typeof(GridDisplayAttribute)) as GridDisplayAttribute;
        }

        private GridDisplayInfo GetGridInfo(string propatyName)
        {
            GridDisplayAttribute attribute = GetAttribute(propatyName);
            string header = attribute.GetHeader<ProcessEndColumns>(null);
            return new GridDisplayInfo { DisplayProperty = propatyName, Format = attribute.Format, IsDetail = attribute.IsDetail, Header = header };
        }

        /// <summary>
        /// Rebuilt on every read in a fixed order: 13 columns with EndDate, or 12 when
        /// WillDisplayEndDateClm is false.
        /// </summary>
        private List<GridDisplayInfo> DisplayClms
        {
            get
            {
                List<GridDisplayInfo> list = new List<GridDisplayInfo>();
                // This instance only supplies property names through nameof.
                ProcessEndColumns data = new ProcessEndColumns();
                list.Add(GetGridInfo(nameof(data.StartDate)));
                if (WillDisplayEndDateClm)
                {
                    list.Add(GetGridInfo(nameof(data.EndDate)));
                }
                list.Add(GetGridInfo(nameof(data.WorkPartsNo)));
                list.Add(GetGridInfo(nameof(data.WorkPartsName)));
                list.Add(GetGridInfo(nameof(data.ProcessName)));
                list.Add(GetGridInfo(nameof(data.Material)));
                list.Add(GetGridInfo(nameof(data.Country)));
                list.Add(GetGridInfo(nameof(data.Company)));
                list.Add(GetGridInfo(nameof(data.Factory)));
                list.Add(GetGridInfo(nameof(data.Building)));
                list.Add(GetGridInfo(nameof(data.LineName)));
                list.Add(GetGridInfo(nameof(data.EquipmentName)));
                list.Add(GetGridInfo(nameof(data.EquipmentType)));
                return list;
            }
        }

        private void InititalizeDataGrid()
        {
            // Clearing first keeps a repeated call from adding the columns twice.
            dgv.Columns.Clear();

            var clmCheck = new DataGridViewCheckBoxExColumn()
            {
                HeaderText = ResStr(1),
                Name = "clmCheck"
            };

            // Turned off before binding so only the check column and the DisplayClms columns
            // appear, not every public property of ProcessEndColumns.
            dgv.AutoGenerateColumns = false;

            dgv.Columns.Add(clmCheck);

            foreach(GridDisplayInfo info in DisplayClms)
            {
                dgv.Columns.Add(info.ToColumn(dgv));
            }

            dgv.DataSource = Values;

            dgv.Refresh();

            dgv.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells);
            dgv.AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells);

            dgv.Init();

            // Rows exist only after binding, so the all-select menu is set on each check cell
            // here.
            for (var i = 0; i < dgv.Rows.Count; i++)
            {
                dgv["clmCheck", i].AsCheckEx().AllSelectMenuUse = true;
            }
        }

        private void QualityExcelDlForm_Load(object sender, EventArgs e)
        {
            InititalizeDataGrid();
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void btnOut_Click(object sender, EventArgs e)
        {
            List<ProcessEndColumns> datas = new List<ProcessEndColumns>();

            // An unset check value counts as unchecked through the false default.
            for (int i = 0; i < dgv.Rows.Count; i++)
            {
                if(dgv["clmCheck", i].GetValue<bool>(false))
                {
                    datas.Add(((System.Collections.IList)dgv.DataSource)[i] as ProcessEndColumns);
                }
            }

            // Stored per form under "OutPutPath"; an empty string means nothing has been saved
            // yet.
            var settingpath = Program.EditedConfig.AppValues.Get<string>(this, "OutPutPath", "");

            var initialPath = settingpath.IsNullOrEmpty() ? Program.DocPath + "\\" + DateTime.Now.ToYYMMDD(false) : settingpath;

            Dictionary<ProcessEndColumns, string> dataPaths = new Dictionary<ProcessEndColumns, string>();

            Skin.Progress(ResStr(2), () =>
            {
                // One root directory per checked record, in the same order as datas.
                List<string> rootPaths = datas.Select(data => CutResultFile.GetRootDir(data.McId, data.StartDate)).ToList();
                var values = Program.Service.GetManyDirectories(rootPaths, "*", true);

                // Pairs result i with datas[i], so it assumes GetManyDirectories returns entries
                // in request order. A record is skipped when it has no folder named exactly
                // "QualityData" or that folder holds no files; otherwise only the first file found
                // is used.
                for(int i = 0; i < values.Count; i++)
                {
                    var qualityDataDir = values.ToList()[i].Value.Where(x => Path.GetFileName(x) == "QualityData").ToList();
                    var data = datas[i];
                    if(qualityDataDir != null && qualityDataDir.Count > 0)
                    {
                        var qualityDataPath = qualityDataDir[0];
                        var infos = Program.Service.SearchFileInfos(qualityDataPath, true, false);
                        if (infos.Count > 0)
                        {
                            dataPaths.Add(data, infos.FirstOrDefault().Path);
                        }
                    }
                        
                }
            });

            // When nothing was found the user gets a message and no folder prompt.
            if(dataPaths.Count <= 0)
            {
                MsgBox.Show(ResStr(3));
                return;
            }

            var selectedFolder = Utils.SelectFolder2(this, initialPath);

            // A cancelled folder choice ends here, and the path is not saved.
            if (selectedFolder.IsNullOrEmpty())
            {
                return;
            }

            Directory.CreateDirectory(selectedFolder);

            Skin.Progress(string.Format(ResStr(4)), () =>
            {
                // Results are paired by index with the dictionary's entries, so the two sequences
                // must stay in the same order.
                var fileInfos = Program.Service.ReadFiles(dataPaths.Values.ToList(), Program.QualityDataSaveDir, false);

                for(int i = 0; i < fileInfos.Count; i++)
                {
                    var data = dataPaths.ToList()[i].Key;
                    var info = fileInfos.ToList()[i];
                    if (info.Exists)
                    {
                        var filename = Path.GetFileName(info.Path);
                        var filepath = Path.Combine(Program.QualityDataSaveDir, info.Path);
                        var directoryName = data.ProcessName.IsNullOrEmpty() ? data.MainPrgNo : data.ProcessName;
                        var targetDir = selectedFolder + "\\" + directoryName + "_" + data.StartDate.ToYYMMDD_HHMMSS(true) +"\\" + filename;
                        Directory.CreateDirectory(Path.GetDirectoryName(targetDir));
                        // Overwrites any existing file, then deletes the copy in the save
                        // directory.
                        File.Copy(filepath, targetDir, true);
                        File.Delete(filepath);
                    }
                }

                Toast.Show(ResStr(9));
            });

            // Saved only after the export completes, so a cancelled run keeps the earlier folder.
            Program.EditedConfig.AppValues.Set<string>(this, "OutPutPath", selectedFolder);
        }

        /// <summary>
        /// 操きコンテンツ名
        /// </summary>
        public string OperationFormName
        {
            // A fixed name returned for GalleVio.IUserOperationInfo.
            get { return "||品質データEXCEL一括出力||"; }
        }

    }
}
