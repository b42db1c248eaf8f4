namespace Ralvero.VALVARIO.CutResultOverlayPlugin
{
  using KMLib;
  using KMLib.ShareConfigs;
  using KMV;
  using KMV.DataShareFuncs.ShareConfigs;
  using ViewerPluginBase;
  using System.Collections.Generic;
  using Ralvero.Common.Data;
  using Ralvero.VALVARIO.CutResultOverlayPlugin.Forms;
  using Program = Ralvero.VALVARIO.ViewerPluginBase.Program;

  /// <summary>
  /// Viewer plug-in of the cut-result overlay: its menu entry, the viewer's "overlay the runs of this process"
  /// (ShowCutResultOverlayForm) and the overlay's shortcut files.
  /// </summary>
  public class ViewerPlugin : ViewerPluginBase
  {
    static public Ralvero.Common.ResString ResStr { get; }
      = new Ralvero.Common.ResString(Ralvero.VALVARIO.CutResultOverlayPlugin.Properties.CommonResString.ResourceManager);
    static string ResStr2(int no) => ViewerPlugin.ResStr.Get(nameof(ViewerPlugin), no);

    public override string Name => GetType().GetAssemblyName();

    public override IList<MenuItem> GetMenuItems()
    {
      return new List<MenuItem>()
      {
        new MenuItem(
          ResStr2(1),
          () => CutResultOverlayForm.Show(new CutResultOverlayConfig(), false),
          Properties.Resources.Graph24,
          1200,
          MenuCategory.Analysis,
          ResStr2(2),
          MenuId),
      };
    }

    /// <summary>
    /// Fixed id for this menu entry; changing it makes it a different entry.
    /// </summary>
    static public string MenuId => "9C4D1A73-6E2B-48F0-B5D9-3A7E2C8F1B06";

    /// <summary>Opens the overlay on the runs of a process (the viewer's history calls it; doSearch: draw at once).</summary>
    public void ShowCutResultOverlayForm(object config, bool doSearch)
      => CutResultOverlayForm.Show((CutResultOverlayConfig)config, doSearch);

    public override DataShareConfigBase ReadShareConfig(
      string configGuid,
      string filePath)
    {
      // Only overlay shortcuts belong to this plug-in.
      if (configGuid != CutResultOverlayShareConfig.Guid)
      {
        return null;
      }
      var cnf = new CutResultOverlayShareConfig();
      cnf.ReadShareFile(filePath);
      return cnf;
    }

    public override void OpenFronShareConfig(DataShareConfigBase shareConfig)
    {
      var cnf = shareConfig as CutResultOverlayShareConfig;
      if (cnf is null)
      {
        return;
      }
      var form = new CutResultOverlayForm();
      form.SetConfigFromShare(cnf);
      Program.Viewer.AddChildForm(form);
    }
  }
}
