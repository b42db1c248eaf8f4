using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using GalleVio;
using GalleVio.AzureDb;
using GalleVio.AzureDb.SearchConditions;
using OfficeOpenXml;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Enums;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.KMV;
using Ralvero.VALVARIO.KMV.Controls;
using Ralvero.VALVARIO.KMV.Forms;
using Xunit;

namespace Parts.Tests
{
    /// <summary>The viewer's apps that its menu opens, against the stand-in server's store.</summary>
    [Collection("Viewer")]
    public class ViewerJobsTests : IClassFixture<PluginServerFixture>
    {
        readonly PluginServerFixture server;

        public ViewerJobsTests(PluginServerFixture server)
        {
            this.server = server;
            if (Program.PluginMng == null) Program.Init(new string[0]);
            if (Program.Service.IsConnected) Program.Service.Logout();
            Program.Service.Login(PluginServerFixture.Address, new LoginArgs() { OperationUser = "USER1" }, "user1");
        }

        static IEnumerable<Control> All(Control c) => c.Controls.Cast<Control>().SelectMany(x => new[] { x }.Concat(All(x)));

        [Fact]
        public void TheAlarmHistoryOfARunIsSearchedAndWrittenToExcel()
        {
            // A run of the machine left its alarms on the server (its cut-result folder).
            var begin = new DateTime(2026, 2, 3, 8, 0, 0);
            var run = Path.Combine(Path.GetTempPath(), "PluginTestsFiles", "MC001", "CutResult", begin.ToString("yyyyMMddHHmmss"));
            Directory.CreateDirectory(run);
            File.WriteAllLines(Path.Combine(run, "alarm.csv"), new[] { "Begin,End,No,Message", "2026-02-03 08:00:12,2026-02-03 08:00:20,1001,Spindle overload", "2026-02-03 08:05:00,2026-02-03 08:06:00,2002,Door open" });

            // As the history search of the menu's alarm item: the condition, then the sheet of all found rows.
            var condition = new AlarmSearchCondition() { FromDate = begin.Date, ToDate = begin.Date, SortColumn = nameof(Alarm.AlarmStartDate), Acending = true };
            using (var frm = new HistoryDataSearchForm())
            {
                frm.ResetConditions();
                frm.InitTypeAndCondition(MessageType.Alarm, condition);
                frm.Init(false);
                var rows = new List<string[]>();
                frm.CreateExcelSheet(sheet =>
                {
                    for (var r = 1; r <= sheet.Dimension.End.Row; r++) rows.Add(Enumerable.Range(1, 5).Select(c => sheet.Cells[r, c].Text).ToArray());
                });

                Assert.Equal(3, rows.Count);
                Assert.Equal("Alarm content", rows[0][4]);
                Assert.Equal(new[] { "2026/02/03 08:00:12", "2026/02/03 08:00:20", "MC001", "1001", "Spindle overload" }, rows[1]);
                Assert.Equal("2002", rows[2][3]);
            }
        }

        [Fact]
        public void TheRowMenuShowsTheProcessDataOfTheRun()
        {
            // The run of a process end left its trends and program on the server (its cut-result folder).
            var begin = new DateTime(2026, 2, 4, 8, 0, 0);
            var run = Path.Combine(Path.GetTempPath(), "PluginTestsFiles", "MC001", "CutResult", begin.ToString("yyyyMMddHHmmss"));
            Directory.CreateDirectory(run);
            File.WriteAllLines(Path.Combine(run, "trend.csv"), new[] { "Date,Path,PrgName,BlockNo,ModalF,ModalS" }
                .Concat(Enumerable.Range(0, 4).Select(i => $"{begin.AddSeconds(i):yyyy-MM-dd HH:mm:ss.fff},0,O1000,{1 + i / 2},{500 + 300 * (i / 2)},1000")));
            File.WriteAllLines(Path.Combine(run, "O1000.nc"), new[] { "O1000", "T1 M6", "G01 X10. F500 S1000", "T2 M6", "G01 X20. F800", "M30" });

            // As the row menu's "show the process data" on a process end of MC001 (HistoryDataMenu.McInfo, DisplayCutResult).
            var mc = Program.Service.GetMcInfo("MC001").ToMachineInfo();
            var loadResult = new LoadResult();
            ((ConfigBase)loadResult.Config).CopyFrom(Program.Config.LoadResultConfig);
            loadResult.Config.TargetMc = mc;
            new CutResult(loadResult).Show(begin, -1, mc.McId, -1, -1);

            using (var form = Application.OpenForms.OfType<CutResultForm>().SingleOrDefault())
            {
                Assert.NotNull(form);
                Assert.Contains(mc.Name + " 2026/02/04 08:00", form.Text);
                var prg = All(form).OfType<PrgCodeViewCtrl>().First();
                Assert.Equal(begin, prg.Result.BeginDate);
                Assert.Equal(new float[] { 500, 500, 800, 800 }, prg.Path.Trends[CutResultTrendType.ModalF]);
            }
        }

        [Fact]
        public void TheMachineInformationListsTheProcessEndsOfThisMonth()
        {
            var now = DateTime.Now;
            var ends = new[] { 1, 2 }.Select(i => new ProcessEnd() { McId = "MC001", StartDate = now.AddMinutes(-30 * i), EndDate = now.AddMinutes(-30 * i + 20) }).ToList();
            server.Host.Service.UpdateDwhProcessEnds(Program.Service.LoginKey, ends);

            using (var form = new McInfoViewForm())
            {
                form.Show();
                var view = All(form).OfType<McInfoView>().Single();
                view.DrawMcInfos(new List<string> { "MC001" });
                using (var package = new ExcelPackage())
                {
                    var sheet = package.Workbook.Worksheets.Add("Machines");
                    // The list and its counts are drawn when the window's messages are handled.
                    for (var i = 0; i < 100 && (view.WriteWorksheet(sheet) == false || sheet.Cells[2, 8].Text == ""); i++)
                    {
                        Application.DoEvents();
                        System.Threading.Thread.Sleep(100);
                    }
                    Assert.Equal("MC001", sheet.Cells[2, 1].Text);
                    Assert.Equal(ends.Count(x => x.EndDate.Month == now.Month).ToString(), sheet.Cells[2, 8].Text);
                }
            }
        }
    }
}
