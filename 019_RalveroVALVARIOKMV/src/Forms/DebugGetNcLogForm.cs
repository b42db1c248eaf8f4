/*
 * Lets the user pick machines and a date range, then fetches each machine's hourly log files for
 * each day into a chosen folder and unpacks any zip archives among them. The machine list is
 * loaded when the form opens, and the select button picks from it. GetLog then walks the days,
 * builds the candidate file list per machine, reads it into <folder>\<machine name>\<date string>
 * and hands the existing paths to OpenZipFile.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;
using GalleVio;
using Ionic.Zip;

namespace Ralvero.VALVARIO.KMV.Forms {
    public partial class DebugGetNcLogForm : DialogBase {
        List<MachineInfo> DbMcList { get; set; }
        List<MachineInfo> SelectedMcInfos { get; set; }

        public DebugGetNcLogForm() {
            InitializeComponent();
            // In the designer the constructor stops here, so SelectedMcInfos stays null and the
            // resource text is not applied.
            if(Program.IsDesignMode) return;
            this.ChangeFont();
            Gui.Init(this);
            SelectedMcInfos = new List<MachineInfo>();
            button2.Text = ResStr(1); //"||取得||"
        }

        static string ResStr(int no) {
            return Program.ResStr.Get(typeof(DebugGetNcLogForm).Name, no);
        }

        private void DebugGetNcLogForm_Load(object sender, EventArgs e) {
            // Loaded once when the form opens; button1_Click picks machines from this list.
            DbMcList = Program.DbManager.GetMcList(false, true, false, false, true);
        }

        private void button1_Click(object sender, EventArgs e) {
            // Replaces any earlier selection with the dialog result, with no count limit
            // (int.MaxValue) and a filter that accepts every machine.
            this.SelectedMcInfos = DbMcList.SelectItems(Program.MainForm, null, false, int.MaxValue, true,
                new Func<IMachineInfoLite, bool>(_ => true), false);
            Draw();
        }

        void Draw() {
            lblSelectedMcCount.Text = "{0} Machine".FormatStr(SelectedMcInfos.Count);
        }

        private void btnClose_Click(object sender, EventArgs e) {
            this.Close();
        }

        private void btnGetLog_Click(object sender, EventArgs e) {
            // With no machines selected, nothing is fetched and no folder is asked for.
            if(SelectedMcInfos.Count <= 0) {
                MsgBox.Show("Err no machine");
                return;
            }

            var sd = dtpStart.Value.Date; 
            var ed = dtpEnd.Value.Date;


            var date = sd;
            var autoLogSavePath = Utils.SelectFolder2(Program.MainForm, Program.DocPath);
            if(autoLogSavePath.IsNullOrEmpty()) {
                return;
            }

            // Both ends are inclusive: a start on the 1st and an end on the 3rd runs three days,
            // while a start after the end runs none.
            while(date.Date <= ed.Date) {
                var dtstr = date.ToYYYYMMDD(true);

                foreach(var item in SelectedMcInfos) {
                    var mk = (MachineInfoKey)item;

                    {
                        var files = new List<string>();
                        var mcId = mk.McId;
                        var mcName = mk.Name;
                        var root = autoLogSavePath+"\\"+mcName + "\\"+dtstr;
                       
                        // For i = 5, this adds <date string>05.log and <date string>05.zip under
                        // <mcId>\Log, giving 50 candidates per machine per day.
                        for (int i = 0; i <= 24; i++)
                        {
                            files.Add("{0}\\Log\\{1}".FormatStr(mcId, "{0}{1}.log".FormatStr(dtstr, i.ToString("00"))));
                            files.Add("{0}\\Log\\{1}".FormatStr(mcId, "{0}{1}.zip".FormatStr(dtstr, i.ToString("00"))));
                        }

                        var serverFiles = Program.Service.ReadFiles(files, root, false);

                        // Only entries reported as existing are kept, each made a full path under
                        // root.
                        var existFiles = serverFiles.ToList().Where(x => x.Exists).Select(x => Path.Combine(root, x.Path)).ToList();

                        OpenZipFile(existFiles);
                    }
                }

                date = date.AddDays(1);
            }
        }

        void OpenZipFile(List<string> filePaths) {
            foreach(var filePath in filePaths) {
                // Skips .log files and paths not found locally; the extension compare is
                // case-sensitive.
                if(Path.GetExtension(filePath).Equals(".zip").Not() ||File.Exists(filePath).Not()) {
                    continue;
                }

                var p = filePath;
                using(var zip = ZipFile.Read(p, new ReadOptions() {
                    Encoding = SJis.Encoding,
                })) {
                    // Entries are written beside the archive and replace same-named files without
                    // asking; the archive is then deleted so only its contents remain.
                    zip.ExtractExistingFile = ExtractExistingFileAction.OverwriteSilently;
                    foreach(var e in zip) {
                        e.Extract(Path.GetDirectoryName(filePath));
                    }
                }
                File.Delete(filePath);
            }
        }
    }
}
