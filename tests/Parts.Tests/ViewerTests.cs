using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using GalleVio;
using KmsServer;
using Ralvero.VALVARIO.KMLib.Configs;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMV;
using Ralvero.VALVARIO.KMV.Forms;
using Xunit;

namespace Parts.Tests
{
    /// <summary>The stand-in server with the viewer's user account.</summary>
    public sealed class ViewerServerFixture : IDisposable
    {
        public const string Address = "http://127.0.0.1:18734/KMS";

        public KmsHost Host { get; }

        public ViewerServerFixture()
        {
            var settings = new KmsSettings() { Address = Address, Company = "Ralvero" };
            settings.Accounts["USER1"] = "user1";
            Host = new KmsHost(settings);
        }

        public void Dispose() => Host.Dispose();
    }

    /// <summary>The viewer's start: Program's init, then the sign-in dialog against the stand-in server.</summary>
    [Collection("Viewer")]
    public class ViewerTests : IClassFixture<ViewerServerFixture>
    {
        readonly ViewerServerFixture _server;

        public ViewerTests(ViewerServerFixture server) => _server = server;

        [Fact]
        public void StartsAndSignsInThroughTheLoginDialog()
        {
            if (Program.PluginMng == null) Program.Init(new string[0]);
            if (Program.Service.IsConnected) Program.Service.Logout();
            // The sign-in target "Out" of WebApi.ini, pointed at the stand-in of this test.
            WebApiConfig.Default.Targets[WebApiConfig.OutTarget] = ViewerServerFixture.Address;

            using (var dlg = new LoginForm())
            {
                dlg.ViewerId = Program.Config.ViewerId;
                dlg.Init("USER1", WebApiConfig.OutTarget, "user1");
                dlg.Show();
                ((Button)dlg.AcceptButton).PerformClick();

                Assert.Equal(DialogResult.OK, dlg.DialogResult);
                Assert.Equal("USER1", dlg.LastLoginId);
                Assert.Equal("user1", dlg.LastPasswd);
            }
            try
            {
                Assert.True(Program.Service.IsConnected);
                Assert.Equal("Ralvero", Program.Service.UserCompany);
                // The machines the menu and the apps read come through the data manager Init created.
                Assert.NotNull(Program.DbManager.GetMcList(true));
            }
            finally
            {
                Program.Service.Logout();
            }
        }

        [Fact]
        public void APasswordKeptAtSignInLeavesTheSettingsReadableAtTheNextStart()
        {
            if (Program.PluginMng == null) Program.Init(new string[0]);
            if (Program.Service.IsConnected) Program.Service.Logout();
            WebApiConfig.Default.Targets[WebApiConfig.OutTarget] = ViewerServerFixture.Address;
            var path = Path.Combine(Path.GetTempPath(), "KeptPasswordViewer_" + Guid.NewGuid().ToString("N") + ".ini");
            var kept = Program.EditedConfig.App.LastPasswd;
            try
            {
                // Signed in with "Keep the password" ticked: MainForm_Load keeps it, the viewer writes its settings as it ends.
                using (var dlg = new LoginForm())
                {
                    dlg.Init("USER1", WebApiConfig.OutTarget, "user1");
                    dlg.Show();
                    ((Button)dlg.AcceptButton).PerformClick();
                    Program.EditedConfig.App.SetPasswd(dlg.LastPasswd);
                }
                Program.EditedConfig.Write(path);

                // The next start, a program of its own, reads all of them as Program.Init does: the histories keep 1000 rows a page.
                var next = AppDomain.CreateDomain("next start", null, AppDomain.CurrentDomain.SetupInformation);
                next.SetData("path", path);
                next.DoCallBack(ReadAtStart);
                Assert.Equal(1000, next.GetData("max"));
                Assert.Equal("user1", next.GetData("passwd"));
            }
            finally
            {
                Program.EditedConfig.App.SetPasswd(kept);
                File.Delete(path);
                Program.Service.Logout();
            }
        }

        static void ReadAtStart()
        {
            var config = new ViewerConfig();
            config.Read((string)AppDomain.CurrentDomain.GetData("path"));
            config.Validate();
            AppDomain.CurrentDomain.SetData("passwd", config.App.LastPasswd);
            AppDomain.CurrentDomain.SetData("max", config.Search.MaxDisplayRowNum);
        }

        [Fact]
        public void TheMenuOpensUserStatisticsFromItsBottomInTheMainWindow()
        {
            if (Program.PluginMng == null) Program.Init(new string[0]);
            if (Program.Service.IsConnected) Program.Service.Logout();
            Program.Service.Login(ViewerServerFixture.Address, new LoginArgs() { OperationUser = "USER1" }, "user1");
            var mainForm = typeof(Program).GetProperty(nameof(Program.MainForm));
            try
            {
                var opened = PluginsBUi.Run(() =>
                {
                    // The main window (its sign-in dialog cancelled), the menu opened in it as MainForm_Load opens it and
                    // scrolled to its bottom; the user statistics app's button is clicked.
                    using (var main = new MainForm())
                    {
                        mainForm.SetValue(null, main);
                        main.Show();
                        var menu = new MenuForm() { MdiParent = main };
                        Program.AddChildForm(menu);
                        PluginsBUi.Pump(5);
                        var groups = PluginsBUi.All<FlowLayoutPanel>(menu).First();
                        var buttons = groups.Controls.OfType<Button>().ToList();
                        groups.ScrollControlIntoView(buttons.Last());
                        PluginsBUi.Pump(5);
                        var item = menu.CurrentMenus.Single(x => x.Identifier == LoginAggregateForm.GetMenuId());
                        // The server answers once the menu has been scrolled up and down while the window tells of the reading
                        // (the viewer hung in a scroll while a progress window was shown).
                        var busy = typeof(KmsService).GetField("_lock", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).GetValue(_server.Host.Service);
                        System.Threading.Monitor.Enter(busy);
                        try
                        {
                            buttons.Last(x => x.Text.StartsWith(item.Text)).PerformClick();
                            PluginsBUi.PumpUntil(() => PluginsBUi.OpenForms().Any(x => x.GetType().Name == "SkinProgressForm"));
                            for (var i = 0; i < 100; i++)
                            {
                                groups.ScrollControlIntoView(groups.Controls[i % 2 == 0 ? 0 : groups.Controls.Count - 1]);
                                Application.DoEvents();
                            }
                        }
                        finally
                        {
                            System.Threading.Monitor.Exit(busy);
                        }
                        // The sign-ins are shown and the progress window is gone.
                        var app = main.GetMdiChildren<LoginAggregateForm>().Single();
                        var summary = typeof(LoginAggregateForm).GetField("_summary", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);
                        var empty = summary.GetValue(app);
                        PluginsBUi.PumpUntil(() => summary.GetValue(app) != empty && PluginsBUi.OpenForms().All(x => x.GetType().Name != "SkinProgressForm"));
                        return app.Visible && summary.GetValue(app) != empty;
                    }
                }, PluginsBUi.On<LoginForm>(f => f.Close()));
                Assert.True(opened);
            }
            finally
            {
                mainForm.SetValue(null, null);
                Program.Service.Logout();
            }
        }

        [Fact]
        public void TheMenuScrollsToItsLastAppAtTheMainWindowsOwnSize()
        {
            if (Program.PluginMng == null) Program.Init(new string[0]);
            if (Program.Service.IsConnected) Program.Service.Logout();
            Program.Service.Login(ViewerServerFixture.Address, new LoginArgs() { OperationUser = "USER1" }, "user1");
            var mainForm = typeof(Program).GetProperty(nameof(Program.MainForm));
            try
            {
                var seen = PluginsBUi.Run(() =>
                {
                    // The main window at its own size (its sign-in dialog cancelled), the menu opened in it as MainForm_Load opens it.
                    using (var main = new MainForm())
                    {
                        mainForm.SetValue(null, main);
                        main.Show();
                        Program.AddChildForm(new MenuForm() { MdiParent = main });
                        PluginsBUi.Pump(5);
                        var groups = PluginsBUi.All<FlowLayoutPanel>(main.GetMdiChild<MenuForm>()).First();
                        var last = groups.Controls.OfType<Button>().Last();
                        groups.ScrollControlIntoView(last);
                        var client = main.Controls.OfType<MdiClient>().Single();
                        return client.RectangleToScreen(client.ClientRectangle).Contains(last.RectangleToScreen(last.ClientRectangle));
                    }
                }, PluginsBUi.On<LoginForm>(f => f.Close()));
                Assert.True(seen);
            }
            finally
            {
                mainForm.SetValue(null, null);
                Program.Service.Logout();
            }
        }

        [Fact]
        public void EveryOpenWindowKeepsATabInTheBarThatBringsItForward()
        {
            if (Program.PluginMng == null) Program.Init(new string[0]);
            var mainForm = typeof(Program).GetProperty(nameof(Program.MainForm));
            try
            {
                var reached = PluginsBUi.Run(() =>
                {
                    // The main window at 1600x1000 (its sign-in dialog cancelled) with eleven app windows open.
                    using (var main = new MainForm())
                    {
                        mainForm.SetValue(null, main);
                        main.Show();
                        main.WindowState = FormWindowState.Normal;
                        main.Size = new System.Drawing.Size(1600, 1000);
                        // The first maximized before it is made, as the Apps window is.
                        for (var i = 0; i < 11; i++) Program.AddChildForm(new Form() { WindowState = i == 0 ? FormWindowState.Maximized : FormWindowState.Normal, MdiParent = main, Text = "Process end history " + i });
                        PluginsBUi.Pump(5);
                        var bar = main.Controls.OfType<MdiTab>().Single();
                        var tabs = bar.Controls.OfType<FlowLayoutPanel>().Single(x => x != bar.CustomContainer);
                        var seen = new HashSet<Button>();
                        var brought = Enumerable.Range(0, 22).All(n =>
                        {
                            var i = n % 11;
                            var btn = tabs.Controls.OfType<Button>().ElementAt(i);
                            seen.UnionWith(tabs.Controls.OfType<Button>());
                            btn.PerformClick();
                            // Minimised in front, its tab brings it back whole (not as its bare title bar).
                            if (i == 0) { main.ActiveMdiChild.WindowState = FormWindowState.Minimized; tabs.Controls.OfType<Button>().First().PerformClick(); }
                            return tabs.ClientRectangle.Contains(btn.Bounds) && main.ActiveMdiChild == bar.MdiChildren[i] && main.ActiveMdiChild.Height > 100;
                        });
                        // A closed window takes its tab; no tab button is left outside the bar undisposed.
                        bar.MdiChildren[3].Close();
                        PluginsBUi.Pump(5);
                        seen.UnionWith(tabs.Controls.OfType<Button>());
                        return brought && tabs.Controls.Count == 10 && seen.All(b => b.IsDisposed || tabs.Controls.Contains(b));
                    }
                }, PluginsBUi.On<LoginForm>(f => f.Close()));
                Assert.True(reached);
            }
            finally
            {
                mainForm.SetValue(null, null);
            }
        }
    }
}
