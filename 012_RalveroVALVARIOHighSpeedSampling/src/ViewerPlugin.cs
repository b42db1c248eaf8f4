namespace Ralvero.VALVARIO.HighSpeedSamplingPlugin
{
  using KMLib;
  using KMLib.ShareConfigs;
  using ViewerPluginBase;
  using System.Collections.Generic;
  using System.IO;
  using System.Linq;
  using Ralvero.Common.Data;

  /// <summary>
  /// Viewer plug-in that adds the high-speed sampling settings to the menu and opens the settings
  /// for a run from a shared config.
  /// </summary>
  public class ViewerPlugin : ViewerPluginBase
  {
    static public Ralvero.Common.ResString ResStr { get; }
      = new Ralvero.Common.ResString(Ralvero.VALVARIO.HighSpeedSamplingPlugin.Resources.CommonResString.ResourceManager);
    static string ResStr2(int no) => ViewerPlugin.ResStr.Get(nameof(ViewerPlugin), no);

    public override string Name => GetType().GetAssemblyName();

    public override IList<MenuItem> GetMenuItems()
    {
      return new List<MenuItem>()
      {
        new MenuItem(
          ResStr2(1),
          () => ShowMainForm(),
          Properties.Resources.HighSampling,
          3000,
          MenuCategory.SetUp,
          ResStr2(2),
          MenuId),
      };
    }

    /// <summary>
    /// Fixed id for this menu entry; changing it makes it a different entry.
    /// </summary>
    static public string MenuId => "6D2F0B8E-4C31-4E7A-9A15-3B8C7E1D2F40";

    /// <summary>The settings' ini in the viewer's documents folder.</summary>
    static string ConfigPath => Path.Combine(Program.Viewer?.DocPath ?? App.DocPath, "HighSpeedSamplingPlugin.ini");

    public override bool Init()
    {
      Config.Read(ConfigPath);
      return true;
    }
    public override bool Term()
    {
      WriteConfig();
      return true;
    }

    /// <summary>Keeps the settings (the machines picked) for the next start.</summary>
    static internal void WriteConfig() => Config.Write(ConfigPath);

    static internal Config Config { get; } = new Config();
    public override ConfigBase GetConfig()
      => Config;

    public override DataShareConfigBase ReadShareConfig(
      string configGuid,
      string filePath)
    {
      // Only shared configs with this id belong to this plug-in; any other id returns null.
      if (configGuid != OpenHighSamplingMeasConfig.Guid)
      {
        return null;
      }
      var cnf = new OpenHighSamplingMeasConfig();
      cnf.ReadShareFile(filePath);
      return cnf;
    }

    public override void OpenFronShareConfig(DataShareConfigBase shareConfig)
    {
      // Configs of another type are ignored without opening anything.
      var cnf = shareConfig as OpenHighSamplingMeasConfig;
      if (cnf is null)
      {
        return;
      }
      ShowMainForm().OpenFromConfig(cnf);
    }

    /// <summary>Shows the settings window (the one already open, else a new one).</summary>
    static MainForm ShowMainForm()
    {
      var form = System.Windows.Forms.Application.OpenForms.OfType<MainForm>().FirstOrDefault();
      if (form == null)
      {
        form = new MainForm();
        Program.Viewer.AddChildForm(form);
      }
      else
      {
        form.Activate();
      }
      return form;
    }
  }
}
