namespace Ralvero.VALVARIO.OperationForecastPlugin
{
  using KMLib;
  using ViewerPluginBase;
  using System.Collections.Generic;
  using Ralvero.Common.Data;
  using Ralvero.VALVARIO.OperationForecastPlugin.McProcessModelEdit;
  using Ralvero.VALVARIO.OperationForecastPlugin.OperationForecast;

  /// <summary>
  /// Viewer plug-in that adds the operation-forecast entry (also a dashboard app) and the machine process-model
  /// editor.
  /// </summary>
  public class ViewerPlugin : ViewerPluginBase
  {
    static public Ralvero.Common.ResString ResStr { get; }
      = new Ralvero.Common.ResString(Ralvero.VALVARIO.OperationForecastPlugin.Properties.CommonResString.ResourceManager);
    static string ResStr2(int no) => ViewerPlugin.ResStr.Get(nameof(ViewerPlugin), no);

    public override string Name => GetType().GetAssemblyName();

    public override IList<MenuItem> GetMenuItems()
    {
      return new List<MenuItem>()
      {
        new MenuItem(
          ResStr2(1),
          () => Program.Viewer.AddChildForm(new OperationForecastForm()),
          Properties.Resources.Mc,
          1500,
          MenuCategory.Operation,
          ResStr2(2),
          OperationForecastMenuId,
          seq => new OperationForecastForm(seq)),
        new MenuItem(
          ResStr2(3),
          () => Program.Viewer.AddChildForm(new ModelEditForm()),
          Properties.Resources.OperationManualImg40,
          1510,
          MenuCategory.Operation,
          ResStr2(4),
          McProcessModelEditMenuId),
      };
    }

    /// <summary>Fixed ids of the menu entries; changing one makes it a different entry.</summary>
    static public string OperationForecastMenuId => "6F0B2D84-93C1-4A57-B8E2-1D6C7A3F5E90";
    static public string McProcessModelEditMenuId => "A2C8E415-7B3D-4F96-9E01-5D4B8C2A7F36";

    /// <summary>The plug-in's settings, kept between openings.</summary>
    static internal Config Config { get; } = new Config();
    public override ConfigBase GetConfig()
      => Config;
  }

  /// <summary>The plug-in's settings: the forecast window's (when it stands alone) and the model editor's.</summary>
  public class Config : ConfigBase
  {
    public OperationForecastConfig OperationForecast { get; } = new OperationForecastConfig();

    public McProcessModelEdit.ModelEditConfig ModelEdit { get; } = new McProcessModelEdit.ModelEditConfig();

    private IniFlow<Config> Flow
    {
      get
      {
        var flow = new IniFlow<Config>(this);
        flow.AddChildConfig(OperationForecast, nameof(OperationForecast));
        flow.AddChildConfig(ModelEdit, nameof(ModelEdit));
        return flow;
      }
    }

    protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

    protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
  }
}
