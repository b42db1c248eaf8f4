/*
 * Lists the object-detection learning tag kinds: Normal at 0, then Bright.
 */
namespace GalleVio.SqlServerModel
{
    /// <summary>物体検知AI学習タグ種別</summary>
    public enum ObjectAiLearnTagType
    {
        Normal = 0,
        Bright
    }
}
