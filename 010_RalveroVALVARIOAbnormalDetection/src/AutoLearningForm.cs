/*
 * Hosts an automatic-learning sequence in an MDI child window: a navigation frame for pages, a
 * header, and an information label on the config panel. The constructor stores the sequence and
 * opens the first page. Each page being navigated to receives the sequence through its
 * OnNavigating call. Draw runs on load and on every 200 ms timer tick; it redraws the header from
 * the current page and rebuilds the label text from InfoStrings.Create(Seq).
 */
using System;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Pages;
using Ralvero.VALVARIO.ViewerPluginBase;
using Ralvero.VALVARIO.KMV.Controls;

namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin
{
   partial class AutoLearningForm: MdiChildFormBase, INameAndValuesGetMethod
   {
      AutoLearningSeq Seq { get; } 

      [Obsolete("Use another constructor!!!")]
      public AutoLearningForm(): this(null)
      {}

      public AutoLearningForm(AutoLearningSeq seq)
      {
         InitializeComponent();
         // In the designer, construction stops after layout, so no header, fonts, sequence or
         // first page are set up.
         if (Program.IsDesignMode) return;

         header.Init(true);
         Gui.Init(this);

         this.ChangeFont();
         this.RefreshTabIndex();

         // Seq is assigned before the first Navigate call because navigationFrame_Navigating
         // forwards Seq to the page.
         Seq = seq;
         navigationFrame.Navigate(new McPage());
         checkablePanel1.Text = ResStr(1);
         Text = ResStr(2);
      }

      public override string MenuId
      {
         get { return ViewerPlugin.AutoLearningMenuId; }
      }

      public void Draw()      
      {
         if (navigationFrame.CurrentPage is CommonLearningPageBase p) header.Draw(p);

         lblInfo.Text = GetInfoStr();
      }

      string GetInfoStr()
      { 
         // Each pair becomes the key followed by its value on an indented line, e.g. "A\n   1\nB\n
         // 2".
         var list = InfoStrings.Create(Seq);
         return
            list
               .Select(x => x.Key + "\n" +
                            "   " + x.Value)
               .JoinStr("\n");
      }

      void LearningForm_Load(object sender, EventArgs e)
      {
         Draw();
      }

      void tmrRefresh_Tick(object sender, EventArgs e)
      {
         Draw();
      }

      /// <summary>
      /// Pages that do not derive from CommonLearningPageBase are not given the sequence.
      /// </summary>
      void navigationFrame_Navigating(object sender, NavigationFrame.NavigatingEventArgs e)
      {
         (e.Page as CommonLearningPageBase)?.OnNavigating(Seq);
      }

      public KeyValueList<string, string> GetNameAndValues()
      => Seq.GetNameAndValues();

      static string ResStr(int no) { return ViewerPlugin.ResStr.Get("AutoLearningForm", no); }
   }
}
