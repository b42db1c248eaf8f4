/*
 * Gives the viewer one Maintenance menu entry, which opens a new spare-parts form each time it is
 * chosen and takes its texts from the plug-in's string table. It also hands the viewer a single
 * static Config through GetConfig.
 */
namespace Ralvero.VALVARIO.ManageSpareParts
{
  using KMLib;
  using ViewerPluginBase;
  using System.Collections.Generic;
  using Ralvero.Common.Data;

  /// <summary>
  /// Viewer plug-in that adds the spare-parts stock menu entry.
  /// </summary>
  public class ViewerPlugin : ViewerPluginBase
  {
    static public Ralvero.Common.ResString ResStr { get; }
      = new Ralvero.Common.ResString(Ralvero.VALVARIO.ManageSpareParts.Properties.CommonResString.ResourceManager);
    /// <summary>
    /// Reads entry no of the string-table section named after this class; entries 1 and 2 label the
    /// menu entry.
    /// </summary>
    static string ResStr2(int no) => ViewerPlugin.ResStr.Get(nameof(ViewerPlugin), no);

    public override string Name => GetType().GetAssemblyName();

    public override IList<MenuItem> GetMenuItems()
    {
      return new List<MenuItem>()
      {
        new MenuItem(
          ResStr2(1),
          () => new ManageSparePartsSeq().ShowForm(),
          Properties.Resources.Storing,
          2200,
          MenuCategory.Maintenance,
          ResStr2(2),
          MenuId),
      };
    }

    static public string MenuId => "8E41B7D2-5C03-4A9F-B16E-2D7A0C95E3F1";

    /// <summary>The selection and the columns, kept between openings.</summary>
    static internal Config Config { get; } = new Config();
    /// <summary>
    /// Returns the static instance itself, so every caller shares the same settings.
    /// </summary>
    public override ConfigBase GetConfig()
      => Config;
  }
}
