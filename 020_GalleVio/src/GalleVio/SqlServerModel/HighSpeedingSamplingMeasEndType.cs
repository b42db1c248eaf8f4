namespace GalleVio.SqlServerModel
{
    /// <summary>高サンプリング測定終了検出の方法種別</summary>
    public enum HighSpeedingSamplingMeasEndType
    {
        /// <summary>時間</summary>
        Time = 0,

        /// <summary>PgOut</summary>
        PgOut,
    }
}
