/*
 * Adds one setup-menu entry that opens the mail notification settings window as a child of the
 * viewer, or brings the window already open to the front. The entry's two strings come from the
 * plug-in's string table through ResStr2, and it carries a fixed menu id.
 */
namespace Ralvero.VALVARIO.MailNotifications
{
  using KMLib;
  using ViewerPluginBase;
  using System.Collections.Generic;
  using System.Linq;
  using Ralvero.Common.Data;

  /// <summary>
  /// Viewer plug-in that adds the mail notification settings to the menu.
  /// </summary>
  public class ViewerPlugin : ViewerPluginBase
  {
    static public Ralvero.Common.ResString ResStr { get; }
      = new Ralvero.Common.ResString(Ralvero.VALVARIO.MailNotifications.Resources.CommonResString.ResourceManager);
    /// <summary>
    /// Looks up string number no in the section named after this class, so 1 and 2 give the menu
    /// entry's strings.
    /// </summary>
    static string ResStr2(int no) => ViewerPlugin.ResStr.Get(nameof(ViewerPlugin), no);

    public override string Name => GetType().GetAssemblyName();

    public override IList<MenuItem> GetMenuItems()
    {
      return new List<MenuItem>()
      {
        new MenuItem(
          ResStr2(1),
          () =>
          {
            // One settings window: an open one comes to the front.
            var form = System.Windows.Forms.Application.OpenForms.OfType<SettingForm>().FirstOrDefault();
            if (form != null)
            {
              form.Activate();
              return;
            }
            Program.Viewer.AddChildForm(new SettingForm());
          },
          Properties.Resources.MailNotification,
          3100,
          MenuCategory.SetUp,
          ResStr2(2),
          MenuId),
      };
    }

    /// <summary>
    /// A constant, so the entry keeps the same id on every call.
    /// </summary>
    static public string MenuId => "A3C51F27-90D4-4B6E-8F02-6E1B7C4D9A58";
  }
}
