namespace Ralvero.VALVARIO.AlarmAnalyzerPlugin
{
  using Ralvero.Common.Data;
  using ViewerPluginBase;

  /// <summary>
  /// Viewer plug-in of the alarm analyzer: it holds the alarm aggregation (<see cref="AggregateSeq"/>) and its
  /// string table; it offers no menu entry of its own.
  /// </summary>
  public class ViewerPlugin : ViewerPluginBase
  {
    static public Ralvero.Common.ResString ResStr { get; }
      = new Ralvero.Common.ResString(Ralvero.VALVARIO.AlarmAnalyzerPlugin.Resources.CommonResString.ResourceManager);

    public override string Name => GetType().GetAssemblyName();
  }
}
