namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin
{
  using KMLib;
  using KMLib.ShareConfigs;
  using ViewerPluginBase;
  using System.Collections.Generic;
  using System.IO;
  using System.Linq;
  using Ralvero.Common.Data;
  using GalleVio.Ai;

  /// <summary>
  /// Viewer plug-in of the abnormal-detection AI: the automatic learning settings of a machine and
  /// the learning results (also opened by the viewer for a result it names).
  /// </summary>
  public class ViewerPlugin : ViewerPluginBase
  {
    static public Ralvero.Common.ResString ResStr { get; }
      = new Ralvero.Common.ResString(Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Properties.CommonResString.ResourceManager);
    static string ResStr2(int no) => ViewerPlugin.ResStr.Get(nameof(ViewerPlugin), no);

    public override string Name => GetType().GetAssemblyName();

    public override IList<MenuItem> GetMenuItems()
    {
      return new List<MenuItem>()
      {
        new MenuItem(
          ResStr2(1),
          () => Program.Viewer.AddChildForm(new AutoLearningForm(new AutoLearningSeq())),
          Properties.Resources.AutoLearning,
          4000,
          MenuCategory.Analysis,
          ResStr2(2),
          AutoLearningMenuId),
        new MenuItem(
          ResStr2(3),
          () => Program.Viewer.AddChildForm(new ResultForm(new ResultSeq())),
          Properties.Resources.AiResult,
          4010,
          MenuCategory.Analysis,
          ResStr2(4),
          ResultMenuId),
      };
    }

    /// <summary>
    /// Fixed ids for the menu entries; changing one makes it a different entry.
    /// </summary>
    static public string AutoLearningMenuId => "C6E0A8D2-3B5F-4E19-A7C4-1D9F2B6E8A31";
    static public string ResultMenuId => "2F8B4C7E-6A1D-4D53-B0E9-5C3A7F1E9D24";

    /// <summary>The viewer's function: shows a learning result (a <see cref="LearningResultKey"/>).</summary>
    public void ShowAbnormalDetectionAiResultForm(object learningResultKey)
    {
      var seq = new ResultSeq();
      seq.Load(learningResultKey as LearningResultKey);
      Program.Viewer.AddChildForm(new ResultForm(seq));
    }

    /// <summary>The plug-in's ini in the viewer's documents folder.</summary>
    static string ConfigPath => Path.Combine(Program.Viewer?.DocPath ?? App.DocPath, "AbnormalDetectionAiPlugin.ini");

    public override bool Init()
    {
      Config.Read(ConfigPath);
      return true;
    }

    public override bool Term()
    {
      Config.Write(ConfigPath);
      return true;
    }

    static internal Config Config { get; } = new Config();
    public override ConfigBase GetConfig()
      => Config;

    public override DataShareConfigBase ReadShareConfig(
      string configGuid,
      string filePath)
    {
      // Only shortcuts to a learning result belong to this plug-in; any other id returns null.
      if (configGuid != AiResultShareConfig.Guid)
      {
        return null;
      }
      var cnf = new AiResultShareConfig();
      cnf.ReadShareFile(filePath);
      return cnf;
    }

    public override void OpenFronShareConfig(DataShareConfigBase shareConfig)
    {
      if (shareConfig is AiResultShareConfig cnf)
      {
        ShowAbnormalDetectionAiResultForm(cnf.Key);
      }
    }
  }
}
