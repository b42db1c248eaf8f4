namespace GalleVio.SqlServerModel
{
    using Ralvero.Common.Data;

    /// <summary>物体検知AI学習モデル種別</summary>
    public enum ObjectAiLearnModelType
    {
        /// <summary>YOLOX-Nano</summary>
        [KeyValue("Name", "YOLOX-Nano")]
        [KeyValue("PythonModelName", "yolox_nano")]
        [KeyValue("ImageSize", 416)]
        YoloxNano,

        /// <summary>YOLOX-Tiny</summary>
        [KeyValue("Name", "YOLOX-Tiny")]
        [KeyValue("PythonModelName", "yolox_tiny")]
        [KeyValue("ImageSize", 416)]
        YoloxTiny,

        /// <summary>YOLOX-S</summary>
        [KeyValue("Name", "YOLOX-S")]
        [KeyValue("PythonModelName", "yolox_s")]
        [KeyValue("ImageSize", 640)]
        YoloxS,

        /// <summary>YOLOX-M</summary>
        [KeyValue("Name", "YOLOX-M")]
        [KeyValue("PythonModelName", "yolox_m")]
        [KeyValue("ImageSize", 640)]
        YoloxM,

        /// <summary>YOLOX-L</summary>
        [KeyValue("Name", "YOLOX-L")]
        [KeyValue("PythonModelName", "yolox_l")]
        [KeyValue("ImageSize", 640)]
        YoloxL,

        /// <summary>YOLOX-X</summary>
        [KeyValue("Name", "YOLOX-X")]
        [KeyValue("PythonModelName", "yolox_x")]
        [KeyValue("ImageSize", 640)]
        YoloxX,
    }
}
