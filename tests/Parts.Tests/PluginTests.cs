/*
 * Exercises the viewer's plug-in manager, the tool-consulting sequence and the cut-result Excel
 * export against a KmsHost that xUnit starts once for the test class. PluginServerFixture builds
 * that host with two accounts, one of them a tool maker. It signs in once on its own WebService to
 * register machine MC001, then signs out, and it is disposed after the class. Each test signs in
 * through SignIn, which first logs out any open session, so the client and maker steps of one
 * consultation run one after another on the single Program.Service connection. The Excel test
 * signs in as no one and reads the written workbook back with EPPlus.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using GalleVio;
using KmsServer;
using OfficeOpenXml;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Enums;
using Ralvero.VALVARIO.KMLib.Mc;
using Ralvero.VALVARIO.KMLib.ToolConsultings;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.KMV;
using Ralvero.VALVARIO.KMV.CutResults;
using Ralvero.VALVARIO.ToolConsultingPlugin;
using Xunit;

namespace Parts.Tests
{
    /// <summary>The stand-in server with a client, a tool maker and one machine, for the viewer's plug-in jobs.</summary>
    public sealed class PluginServerFixture : IDisposable
    {
        /// <summary>
        /// Fixed local address, used both by the fixture's own WebService and by Program.Service in
        /// the tests.
        /// </summary>
        public const string Address = "http://127.0.0.1:18733/KMS";
        /// <summary>The server's files, a folder of this run's own (runs at the same time on one machine keep apart).</summary>
        public static readonly string FileRoot = Path.Combine(Path.GetTempPath(), "PluginTestsFiles_" + Guid.NewGuid().ToString("N"));

        public KmsHost Host { get; }

        public PluginServerFixture()
        {
            // Accounts maps a user id to its password; SignIn in the tests uses the same two
            // pairs.
            var settings = new KmsSettings() { Address = Address, Company = "Ralvero", FileRoot = FileRoot };
            settings.Accounts["USER1"] = "user1";
            settings.Accounts["MAKER1"] = "maker1";
            // The consultation test relies on this when, signed in as MAKER1, it expects the
            // loaded consultation to report IsMaker.
            settings.ToolMakers.Add("MAKER1");
            Host = new KmsHost(settings);
            var service = new Ralvero.Valvario.TORDAVEX.WebService();
            // A separate WebService registers the machine, leaving the viewer's Program.Service
            // unused here; the test later finds MC001 through Program.DbManager.GetMcList.
            service.Login(Address, new LoginArgs() { OperationUser = "USER1" }, "user1");
            service.UpdateMcList(new List<MachineInfoKey>() { new MachineInfoKey() { McId = "MC001", Name = "Machining centre 1", MajorType = MachineMajorType.Mc } });
            // The host keeps running after this logout, with MC001 on its machine list for every
            // test in the class.
            service.Logout();
        }

        public void Dispose() => Host.Dispose();
    }

    /// <summary>The viewer's plug-in manager and the tool-consulting plug-in, against the stand-in server.</summary>
    [Collection("Viewer")]
    public class PluginTests : IClassFixture<PluginServerFixture>
    {
        readonly PluginServerFixture server;

        public PluginTests(PluginServerFixture server)
        {
            this.server = server;
            // Program.Init is called only while the static plug-in manager is still null, because
            // another test class in the same "Viewer" collection may already have initialised the
            // viewer.
            if (Program.PluginMng == null) Program.Init(new string[0]);
        }

        static void SignIn(string user, string password)
        {
            // Program.Service holds one session, so switching between client and maker in the
            // middle of a test goes through this logout.
            if (Program.Service.IsConnected) Program.Service.Logout();
            Program.Service.Login(PluginServerFixture.Address, new LoginArgs() { OperationUser = user }, password);
        }

        [Fact]
        public void ThePluginManagerLoadsTheToolConsultingPluginAndListsItsMenu()
        {
            SignIn("USER1", "user1");

            // Single throws if no menu item or several carry the plug-in's MenuId, so exactly one
            // is required.
            Assert.Contains(Program.PluginMng.Plugins, x => x is ViewerPlugin);
            var item = Program.PluginMng.GetMenuItems().Single(x => x.Identifier == ViewerPlugin.MenuId);
            Assert.False(string.IsNullOrEmpty(item.Text));
        }

        [Fact]
        public void AToolConsultationGoesFromRequestToCompletionBetweenClientAndMaker()
        {
            // The client asks about a tool of the machine.
            SignIn("USER1", "user1");
            var client = new ConsultingSeq();
            // New starts a consultation for MC001 as read from the viewer's machine list, in state
            // Init.
            client.New(Program.DbManager.GetMcList(true).Single(x => x.McId == "MC001"));
            Assert.Equal(ToolConsultingState.Init, client.Info.State);
            var current = new ToolConsultingCurrentInfo() { Theme = "Chatter at the corner", TargetValue = "Twice the tool life" };
            current.Tool.Name = "End mill 10";
            client.Info.Items.Add(new ToolConsultingItemInfo() { Current = current });
            // Sending the request moves the consultation from Init to Idle and makes the signed-in
            // user its client.
            client.UpdateInfoToServerForRequested();
            Assert.Equal(ToolConsultingState.Idle, client.Info.State);
            Assert.True(client.IsClient);

            // Both sides approve with the tokens the server mailed; the maker starts it.
            var tokens = server.Host.Service.PendingToolConsultingTokens(client.Info.Id);
            // One token per side: the client uses the first and the maker the second.
            Assert.Equal(2, tokens.Count);
            // A token the server never issued must throw before the real one is used.
            Assert.ThrowsAny<Exception>(() => client.Approve("WRONG"));
            client.Approve(tokens[0]);
            SignIn("MAKER1", "maker1");
            var maker = new ConsultingSeq();
            // Load reports whether the consultation was found for the now signed-in maker.
            Assert.True(maker.Load(client.Info.Id));
            Assert.True(maker.IsMaker);
            maker.Approve(tokens[1]);
            Assert.True(maker.Info.Client.Approved && maker.Info.Maker.Approved);
            maker.Info.Maker.UserName = "Maker";
            maker.Info.Maker.MailAddress = "maker@example.com";
            // The maker's name and mail are set before starting, which the test expects to leave
            // the state at Requested.
            maker.UpdateInfoToServerForStarted();
            Assert.Equal(ToolConsultingState.Requested, maker.Info.State);

            // The maker proposes; the client tries the tool and completes.
            var item = maker.Info.Items.Single();
            item.Proposal.Comment = "Variable-pitch end mill";
            maker.UpdateInfoToServerForProposal(item);
            Assert.Equal(ToolConsultingState.Proposal, maker.Info.State);

            SignIn("USER1", "user1");
            // client.Info was fetched before the maker proposed, so it is refreshed from the
            // server first.
            client.RefreshInfo();
            var trial = client.Info.Items.Single();
            // The first trial update, with the trial state left as it is, gives Started;
            // committing the trial and sending again gives Yet, and only then is completion sent.
            client.UpdateInfoToServerForTrial(trial);
            Assert.Equal(ToolConsultingState.Started, client.Info.State);
            client.Info.Items.Single().Trial.State = ToolConsultingTrialState.Commit;
            client.UpdateInfoToServerForTrial(client.Info.Items.Single());
            Assert.Equal(ToolConsultingState.Yet, client.Info.State);
            client.UpdateInfoToServerForCompleted();
            // The state is read back from the server rather than from client.Info, so what is
            // checked is what was stored.
            Assert.Equal(ToolConsultingState.Completed, Program.Service.GetToolConsultingInfo(client.Info.Id).State);
        }

        [Fact]
        public void ACutResultIsWrittenToExcelWithItsCuttingConditionsSheet()
        {
            // One machine and one path sampled every 1000 ms: four samples over blocks 1, 1, 2, 2
            // of program O1000.
            var result = new CutResult() { Mc = new MachineInfo() { McId = "MC001", Name = "MC1" }, TrendInterval = 1000 };
            var begin = new DateTime(2026, 1, 5, 8, 0, 0);
            var path = new PathResult() { BeginDate = begin, TrendInterval = 1000 };
            // F steps from 500 to 800 and S from 1000 to 1200 where the block changes from 1 to 2.
            path.Trends[CutResultTrendType.ModalF] = new List<float> { 500, 500, 800, 800 };
            path.Trends[CutResultTrendType.ModalS] = new List<float> { 1000, 1000, 1200, 1200 };
            var spans = new[] { 1, 1, 2, 2 }.Select(b => new PrgSpan() { PrgName = "O1000", BlockNo = b }).ToList();
            path.SampleSpans.AddRange(spans);
            result.PathResults.Add(path);
            // The third code line calls tool 2 with F800; the assertions below expect tool number
            // 2 and the value 800 on the sheets.
            result.PrgCodes.Add(new Dictionary<string, McPrgCode> { ["O1000"] = new McPrgCode(new[] { "T1 M6", "G01 X10. F500 S1000", "T2 M6 G01 X20. F800" }) });
            result.BeginDate = begin;
            // Three seconds after the begin, which fits four samples 1000 ms apart.
            result.EndDate = begin.AddSeconds(3);
            var dir = Path.Combine(Path.GetTempPath(), "CutResultExcelTest_" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(dir);

            // When Write returns false, the assertion message shows Program.LastError.
            Assert.True(CutResultExcel.Write(dir, "run", result, TimeSpan.FromSeconds(1), null, false, 0, result.Mc, null,
                new CutResultOutputArgs() { MacroEnabled = true }), Program.LastError?.ToString());

            using (var package = new ExcelPackage(new FileInfo(Path.Combine(dir, "run.xlsx"))))
            {
                // EPPlus cells are 1-based: row 2 column 3 holds the tool number header, and row 6
                // holds tool 2 in column 3 and the program name in column 4.
                var sheet = package.Workbook.Worksheets[CutResultExcel.SheetName];
                Assert.Equal(CutResultExcel.ToolNoHeader, sheet.Cells[2, 3].Text);
                Assert.Equal("2", sheet.Cells[6, 3].Text);
                Assert.Equal("O1000", sheet.Cells[6, 4].Text);
                // The conditions sheet puts block 1 on row 4 and block 2 on row 5; column 37 of
                // the block 2 row is expected to hold 800.
                var conditions = package.Workbook.Worksheets["CuttingCondition"];
                Assert.Equal("1", conditions.Cells[4, 3].Text);
                Assert.Equal("2", conditions.Cells[5, 3].Text);
                Assert.Equal(800d, Convert.ToDouble(conditions.Cells[5, 37].Value));
            }
        }
    }
}
