/*
 * Viewer plugin that adds a tool consulting menu entry and opens consulting sequences from shared
 * config files. The menu entry opens a new sequence with an empty id. A shared config is read only
 * for one fixed config GUID. Opening that config starts a sequence for its Id. Resource strings,
 * Config and colours are static so other classes can use them.
 */
namespace Ralvero.VALVARIO.ToolConsultingPlugin
{
  using KMLib;
  using KMLib.ShareConfigs;
  using ViewerPluginBase;
  using System.Collections.Generic;
  using Ralvero.VALVARIO.KMLib.Controls;
  using Ralvero.Common.Data;
  using System.Drawing;

  public class ViewerPlugin : ViewerPluginBase
  {
    static public Ralvero.Common.ResString ResStr { get; }
      = new Ralvero.Common.ResString(Ralvero.VALVARIO.ToolConsultingPlugin.Resources.CommonResString.ResourceManager);
    static string ResStr2(int no) => ViewerPlugin.ResStr.Get(nameof(ViewerPlugin), no);

    public override string Name => GetType().GetAssemblyName();

    public override IList<MenuItem> GetMenuItems()
    {
      // A null list, meaning no menu entry, is returned only when the server reports neither an
      // accessible machine nor tool-maker status.
      if (Program.Viewer.ServerInfo.AccessableMcExists.Not()
       && Program.Viewer.ServerInfo.IsToolMaker.Not())
      {
        return null;
      }
      return new List<MenuItem>()
      {
        new MenuItem(
          ResStr2(1 ),
          () => 
          {
            // The empty id starts a sequence without a shared config.
            new ConsultingSeq().Show("");
            return;
          },
          Properties.Resources.ToolConsulting,
          2000,
          MenuCategory.ToolConsulting,
          ResStr2(2 ), 
          MenuId),
      };
    }

    /// <summary>
    /// This fixed id is passed to the menu item as its MenuId.
    /// </summary>
    static public string MenuId => "FB2A6D0D-7ACB-4E15-86ED-C2F6B01F0817";

    public override bool Init()
    {
      return true;
    }
    public override bool Term()
    { 
      return true; 
    }
    static internal Config Config { get; } = new Config();
    public override ConfigBase GetConfig()
      => Config;

    public override DataShareConfigBase ReadShareConfig(
      string configGuid,
      string filePath)
    {
      // Any other GUID returns null without reading the file.
      if (configGuid != "BF391564-EF80-431A-B1C4-F336E0D17268")
      {
        return null;
      }
      var cnf = new ToolConsultingShareConfig();
      cnf.Read(filePath);
      return cnf;
    }

    public override void OpenFronShareConfig(DataShareConfigBase shareConfig)
    {
      // Configs of any other type are ignored without opening a sequence.
      var cnf = shareConfig as ToolConsultingShareConfig;
      if (cnf is null)
      {
        return;
      }
      new ConsultingSeq().Show(cnf.Id);
    }

    static public Color DiffColor => Color.RoyalBlue;
    /// <summary>
    /// Red is blended with the GUI back colour using factor 0.7.
    /// </summary>
    static public Color InvalidColor => 
      Color.Red.Blend(Ralvero.VALVARIO.KMLib.Controls.Gui.BackColor, 0.7); 
  }
}
