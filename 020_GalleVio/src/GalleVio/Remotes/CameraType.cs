namespace GalleVio.Remotes
{
    using Ralvero.Common.Data;

    /// <summary>録画カメラ種別</summary>
    public enum CameraType
    {
        /// <summary>FAカメラ</summary>
        [KeyValue("Name", 12)]
        Fa = 0,

        /// <summary>WEBカメラ</summary>
        [KeyValue("Name", 13)]
        WebCam,
    }
}
