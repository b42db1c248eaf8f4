namespace GalleVio.SqlServerModel
{
    /// <summary>高サンプリング測定開始検出の方法種別</summary>
    public enum HighSpeedingSamplingMeasStartType
    {
        /// <summary>切込前特定行[条件A]</summary>
        BeforeStartRow = 0,

        /// <summary>行内切込開始動作[条件B]</summary>
        InnerRow = 1,
    }
}
