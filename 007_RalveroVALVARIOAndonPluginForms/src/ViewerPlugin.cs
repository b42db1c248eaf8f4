namespace Ralvero.VALVARIO.AndonPlugin
{
  using Ralvero.Common.Data;
  using ViewerPluginBase;

  /// <summary>
  /// Viewer plug-in of the andon (the thermometer view settings dialog and its string table); it offers no menu
  /// entry of its own.
  /// </summary>
  public class ViewerPlugin : ViewerPluginBase
  {
    static public Ralvero.Common.ResString ResStr { get; }
      = new Ralvero.Common.ResString(Ralvero.VALVARIO.AndonPlugin.Resources.CommonResString.ResourceManager);

    public override string Name => GetType().GetAssemblyName();
  }
}
