namespace Ralvero.VALVARIO.VibrationStabilityLimitLine
{
  using Ralvero.Common.Data;
  using ViewerPluginBase;

  /// <summary>
  /// Viewer plug-in of the vibration-stability limit line (the cut-end-angle dialog); it offers no menu entry of
  /// its own.
  /// </summary>
  public class ViewerPlugin : ViewerPluginBase
  {
    public override string Name => GetType().GetAssemblyName();
  }
}
