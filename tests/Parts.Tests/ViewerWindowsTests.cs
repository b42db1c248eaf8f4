using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using GalleVio;
using OfficeOpenXml;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.CutResultOverlayPlugin.Forms;
using Ralvero.VALVARIO.KMLib.ShareConfigs;
using Ralvero.VALVARIO.KMV;
using Ralvero.VALVARIO.KMV.Configs;
using Ralvero.VALVARIO.KMV.Controls;
using Ralvero.VALVARIO.KMV.DataShareFuncs;
using Ralvero.VALVARIO.KMV.DataShareFuncs.ShareConfigs;
using Ralvero.VALVARIO.KMV.Forms;
using Ralvero.VALVARIO.OperationForecastPlugin.McProcessModelEdit;
using Xunit;

namespace Parts.Tests
{
    /// <summary>The viewer's windows as its menu opens them, and shortcut files as its "open a shortcut" item opens them.</summary>
    [Collection("Viewer")]
    public class ViewerWindowsTests : IClassFixture<PluginServerFixture>
    {
        /// <summary>
        /// xUnit makes a new instance for each test, so this setup runs before every test.
        /// </summary>
        public ViewerWindowsTests()
        {
            // The plug-ins' own tests leave them without the viewer; the viewer's start hands it to them again.
            if (Program.PluginMng == null || Ralvero.VALVARIO.ViewerPluginBase.Program.Viewer == null) Program.Init(new string[0]);
            // Signing out first means each test starts from a fresh session, even when an earlier
            // test left one open.
            if (Program.Service.IsConnected) Program.Service.Logout();
            Program.Service.Login(PluginServerFixture.Address, new LoginArgs() { OperationUser = "USER1" }, "user1");
        }

        /// <summary>
        /// Single throws when there is no such window or more than one, so each test disposes the
        /// windows it opens to keep the next lookup unambiguous.
        /// </summary>
        static T Opened<T>() where T : Form => PluginsBUi.OpenForms().OfType<T>().Single();

        [Fact]
        public void TheForecastShowsItsMachineChoiceAndTheModelEditorItsPickerAndManualPanel()
        {
            // 023's two apps as the menu opens them.
            var (choiceShown, width, height, pickerShown) = PluginsBUi.Run(() =>
            {
                // Both menu actions run before either window is looked up, so the two windows are
                // open together.
                var menu = Program.PluginMng.GetMenuItems();
                menu.Single(x => x.Identifier == Ralvero.VALVARIO.OperationForecastPlugin.ViewerPlugin.OperationForecastMenuId).Action();
                menu.Single(x => x.Identifier == Ralvero.VALVARIO.OperationForecastPlugin.ViewerPlugin.McProcessModelEditMenuId).Action();
                using (var forecast = Opened<Ralvero.VALVARIO.OperationForecastPlugin.OperationForecast.OperationForecastForm>())
                using (var editor = Opened<ModelEditForm>())
                {
                    // Lets pending layout messages run before any size or position is measured.
                    Application.DoEvents();
                    var choice = PluginsBUi.Find<Button>(forecast, "btnMcSelect");
                    var picker = PluginsBUi.Find<CheckablePanel>(editor, "mcSelectCtrl");
                    var button = PluginsBUi.All<Button>(picker).Single();
                    // A control counts as shown only if it is visible and its parent's bottom edge
                    // fits inside the grandparent, so clipping below the edge fails the check.
                    return (choice.Visible && choice.Parent.Bottom <= choice.Parent.Parent.Height, picker.Width,
                        PluginsBUi.Find<CheckablePanel>(editor, "checkablePanel1").Height, button.Visible && button.Parent.Bottom <= picker.Height);
                }
            });
            // The four results are compared as one tuple, so a failure reports all of them at
            // once.
            Assert.Equal((true, 320, 72, true), (choiceShown, width, height, pickerShown));
        }

        [Fact]
        public void AnOverlayShortcutOpensWithItsMachineAndProcess()
        {
            // The Guid in "N" form gives each run its own file name, so runs do not collide.
            var path = Path.Combine(Path.GetTempPath(), "overlay_" + Guid.NewGuid().ToString("N") + ".komv");
            var saved = new CutResultOverlayShareConfig();
            // Single throws unless the server's machine list holds MC001 exactly once.
            saved.Config.TargetMc = Program.DbManager.GetMcList(true).Single(x => x.McId == "MC001");
            saved.Config.TargetProcess = new PipeProcessInfo() { PartsNum = "P1", ProcessName = "OP10", PrgName = "O100" };
            saved.ProcessEnds.Add(new OverlayProcessEndConfig() { BeginDate = new DateTime(2026, 2, 5, 8, 0, 0), EndDate = new DateTime(2026, 2, 5, 9, 0, 0) });
            saved.WriteShareFile(path);

            var (mc, process) = PluginsBUi.Run(() =>
            {
                ShareFileMng.OpenForm(path);
                using (var form = Opened<CutResultOverlayForm>())
                {
                    return (PluginsBUi.Find<Label>(form, "lblMc").Text, PluginsBUi.Find<Label>(form, "lblProcess").Text);
                }
            });
            // Contains is used, so the label may hold more than the machine's name.
            Assert.Contains("Machining centre 1", mc);
            Assert.Equal("P1 OP10 O100", process);
        }

        [Fact]
        public void AMachineInformationShortcutOpensWithItsMachines()
        {
            var path = Path.Combine(Path.GetTempPath(), "machines_" + Guid.NewGuid().ToString("N") + ".komv");
            new MachineInfoShareConfig() { McIds = { "MC001" } }.WriteShareFile(path);

            var listed = PluginsBUi.Run(() =>
            {
                ShareFileMng.OpenForm(path);
                using (var form = Opened<McInfoViewForm>())
                using (var package = new ExcelPackage())
                {
                    var sheet = package.Workbook.Worksheets.Add("Machines");
                    // The list is drawn when the window's messages are handled.
                    for (var i = 0; i < 100 && PluginsBUi.All<McInfoView>(form).Single().WriteWorksheet(sheet) == false; i++)
                    {
                        Application.DoEvents();
                        System.Threading.Thread.Sleep(100);
                    }
                    // Reads the first column of the second row of the sheet WriteWorksheet filled.
                    return sheet.Cells[2, 1].Text;
                }
            });
            Assert.Equal("MC001", listed);
        }

        [Fact]
        public void ABadMailAddressInTheSettingsShowsItsOwnMessage()
        {
            // A stale error is set first, so the assertions can show that the message comes from
            // the settings check and not from this earlier error.
            Program.SetErr(new InvalidOperationException("an earlier error"));
            Program.EditedConfig.App.PersonalName = "Taro";
            Program.EditedConfig.App.UserCompanyName = "Ralvero";
            // Starting from an empty address makes the typed text the only address the settings
            // see.
            Program.EditedConfig.App.UserMailAddress = "";
            var shown = "";
            // As the menu's "Settings".
            PluginsBUi.Run(() => Program.EditedConfig.Show(),
                PluginsBUi.On<AppConfigForm>(f =>
                {
                    var mail = PluginsBUi.Find<TextBox>(f, "txtMailAddress");
                    mail.Focus();
                    mail.Text = "taro@@example.com";
                    var ok = PluginsBUi.Find<Button>(f, "btnOK");
                    // Leaving the box hands the address to the settings.
                    ok.Focus();
                    ok.PerformClick();
                }),
                new PluginsBUi.Step()
                {
                    IsFor = f => f.GetType().Name == "MsgBoxForm",
                    Act = f =>
                    {
                        // All label texts are joined, so the assertions can search the whole
                        // message.
                        shown = string.Join("|", PluginsBUi.All<Label>(f).Select(x => x.Text));
                        PluginsBUi.All<Button>(f).First(b => b.Tag is MsgBoxButtons t && t == MsgBoxButtons.OK).PerformClick();
                    },
                },
                PluginsBUi.On<AppConfigForm>(f => PluginsBUi.Find<Button>(f, "button1").PerformClick()));
            // The message must hold the text the resources keep for AppConfig at index 3.
            Assert.Contains(Program.ResStr.Get(nameof(AppConfig), 3), shown);
            Assert.DoesNotContain("an earlier error", shown);
        }
    }
}
