namespace Ralvero.VALVARIO.TransferRobotArmLinkPlugin
{
  using KMLib;
  using ViewerPluginBase;
  using System.Collections.Generic;
  using Ralvero.Common.Data;

  /// <summary>
  /// Viewer plug-in that adds the transfer-robot link menu entry (the viewer opens it only after the designer's
  /// password, see its admin functions).
  /// </summary>
  public class ViewerPlugin : ViewerPluginBase
  {
    /// <summary>The plug-in's string table: <c>Get(section, no)</c> (imported with <c>using static</c> by the pages).</summary>
    static public class ResStr
    {
      static Ralvero.Common.ResString Table { get; }
        = new Ralvero.Common.ResString(Ralvero.VALVARIO.TransferRobotArmLinkPlugin.Resources.CommonResString.ResourceManager);

      static public string Get(string section, int no) => Table.Get(section, no);
    }
    static string ResStr2(int no) => ResStr.Get(nameof(ViewerPlugin), no);

    public override string Name => GetType().GetAssemblyName();

    public override IList<MenuItem> GetMenuItems()
    {
      return new List<MenuItem>()
      {
        new MenuItem(
          ResStr2(1),
          () => new TransferRobotArmLinkSeq().Show(),
          null,
          3000,
          MenuCategory.Operation,
          ResStr2(2),
          MenuId),
      };
    }

    /// <summary>
    /// Fixed id for this menu entry; the viewer's menu puts the entry with this id behind the admin password.
    /// </summary>
    static public string MenuId => "TransferRobotArmLinkPlugin";
  }
}
