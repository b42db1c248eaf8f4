namespace Ralvero.VALVARIO.McAccidentStatusPlugin
{
  using Ralvero.Common.Data;
  using ViewerPluginBase;

  /// <summary>
  /// Viewer plug-in of the machine accident status: its string table (Resources.CommonResString). The windows
  /// the table names are not part of the tree, so it offers no menu entry.
  /// </summary>
  public class ViewerPlugin : ViewerPluginBase
  {
    static public Ralvero.Common.ResString ResStr { get; }
      = new Ralvero.Common.ResString(Ralvero.VALVARIO.McAccidentStatusPlugin.Resources.CommonResString.ResourceManager);

    public override string Name => GetType().GetAssemblyName();
  }
}
