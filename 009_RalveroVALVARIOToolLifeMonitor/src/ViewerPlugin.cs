namespace Ralvero.VALVARIO.ToolLifeMonitor
{
  using KMLib;
  using KMLib.ShareConfigs;
  using ViewerPluginBase;
  using System.Collections.Generic;
  using Ralvero.Common.Data;

  /// <summary>
  /// Viewer plug-in that adds the tool-life monitor menu entry (also as a dashboard app) and opens the monitor's
  /// shortcut files.
  /// </summary>
  public class ViewerPlugin : ViewerPluginBase
  {
    static public Ralvero.Common.ResString ResStr { get; }
      = new Ralvero.Common.ResString(Ralvero.VALVARIO.ToolLifeMonitor.Resources.CommonResString.ResourceManager);
    static string ResStr2(int no) => ViewerPlugin.ResStr.Get(nameof(ViewerPlugin), no);

    public override string Name => GetType().GetAssemblyName();

    public override IList<MenuItem> GetMenuItems()
    {
      return new List<MenuItem>()
      {
        new MenuItem(
          ResStr2(1),
          () => new ToolMonitorSeq().Show(),
          null,
          2100,
          MenuCategory.Maintenance,
          ResStr2(2),
          MenuId,
          ToolMonitorSeq.GetFormFunc()),
      };
    }

    /// <summary>
    /// Fixed id for this menu entry; changing it makes it a different entry.
    /// </summary>
    static public string MenuId => "3D6C1F8A-2B94-4E07-A5D3-7C9E0B12F468";

    /// <summary>The monitor's settings when it stands alone (kept between openings).</summary>
    static internal SearchConfig Config { get; } = new SearchConfig();
    public override ConfigBase GetConfig()
      => Config;

    public override DataShareConfigBase ReadShareConfig(
      string configGuid,
      string filePath)
    {
      // Only the monitor's shortcut files belong to this plug-in.
      if (configGuid != ToolLifeMonitorShareConfig.Guid)
      {
        return null;
      }
      var cnf = new ToolLifeMonitorShareConfig();
      cnf.ReadShareFile(filePath);
      return cnf;
    }

    public override void OpenFronShareConfig(DataShareConfigBase shareConfig)
    {
      var cnf = shareConfig as ToolLifeMonitorShareConfig;
      if (cnf is null)
      {
        return;
      }
      new ToolMonitorSeq().ShowWithShareConfig(cnf);
    }
  }
}
