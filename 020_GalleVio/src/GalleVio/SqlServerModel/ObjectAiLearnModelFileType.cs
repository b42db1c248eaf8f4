namespace GalleVio.SqlServerModel
{
    using Ralvero.Common.Data;

    /// <summary>物体検知AI学習モデルファイル種別</summary>
    public enum ObjectAiLearnModelFileType
    {
        /// <summary>Pytorch</summary>
        [KeyValue("FileExt", ".pth")]
        Pth = 0,

        /// <summary>ONNX</summary>
        [KeyValue("FileExt", ".onnx")]
        Onnx,
    }
}
