/*
 * Once an hour, opens each stored URL in a hidden WebBrowser control and waits for the page to
 * finish loading. Init starts the timer and Term stops it, then copies the live URL list into the
 * edited configuration. Add records or refreshes a URL, and each pass first drops URLs not
 * refreshed in the last 30 days. All access to Config.Urls is locked on the list, because Add can
 * run while a pass is underway.
 */
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using static Ralvero.VALVARIO.KMV.Program;
using System;
using System.Linq;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.KMV.BackendWebLoadings
{
internal class BackendWebLoading {
    private TimerWork Work { get; set; }
    private WebBrowser WebBrowser { get; set; }
    
    private BackendWebLoadingConfig Config { get => Program.Config.BackendWebLoading; }

    public void Init()
    {
        // DoWork runs on each one-hour tick of this TimerWork.
        Work = new TimerWork(1.Hour(), false, DoWork);
    }
    
    public void Term()
    {
        // Waits up to three seconds for a running pass to end, so the copy below is less likely to
        // run mid-pass.
        Work?.CancelAndWait(3.Sec());
        Program.EditedConfig.BackendWebLoading.CopyFrom(Config);
    }
    
    private void DoWork() {
        if(Program.MainForm == null) { return; }
        if(WebBrowser == null) {
            // The control is created through MainForm.Invoke so it belongs to the UI thread; later
            // calls reach it through WebBrowser.Invoke.
            Program.MainForm.Invoke(new Action(()=>{
                WebBrowser = new WebBrowser();
                WebBrowser.SetRenderingMode(WebBrowserRenderingMode.IE11);
                WebBrowser.ScriptErrorsSuppressed = true;
            }));
        }
        
        RefreshUrls();
        // The URLs are copied out under the lock, so Add can change the list while each page
        // loads.
        foreach(var url in Config.Urls.Lock(()=>Config.Urls.ToList(x=>x.Value))) {
            Program.AddLog(nameof(BackendWebLoading), $"Navigate {url}");
            WebBrowser.Invoke(new Action(()=> WebBrowser.Navigate(url)));
            // Polls once a second until the page is Complete, giving up after one timer interval so
            // a page that never finishes does not stop the pass here.
            var start = DateTime.Now;
            do { 1.Sec().Sleep(); } while(WebBrowser.InvokeAndCast(()=> WebBrowser.ReadyState) != WebBrowserReadyState.Complete && DateTime.Now - start < 1.Hour());
        }
    }
    
    public void Add(string url)
    {
        Program.AddLog(nameof(BackendWebLoading), $"Add {url}");
        // A URL already present only has its UpdateDate renewed, so the list holds no duplicates
        // and re-adding a URL keeps it from expiring.
        lock(Config.Urls) {
            var find = Config.Urls.FirstOrDefault(x => x.Value == url);
            if(find == null) {
                Config.Urls.Add(new BackendWebLoadingUrlConfig(url));
            } else {
                find.UpdateDate = DateTime.Now;
            }
        }
    }
    
    private void RefreshUrls()
    {
        lock(Config.Urls) {
            // Keeps entries whose UpdateDate is within the last 30 days; a URL last added 31 days
            // ago is dropped before navigation.
            Config.Urls.Initialize(Config.Urls.Where(x=>x.UpdateDate >= 30.Day().Ago()));
        }
    }
}
}
