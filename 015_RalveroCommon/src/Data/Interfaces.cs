/*
 * Small shared contracts and enums of the data layer.
 */
namespace Ralvero.Common.Data
{
    /// <summary>中止の要求を持つ</summary>
    public interface ICancellationPending
    {
        bool CancellationPending { get; }
    }

    /// <summary>タグを持つ</summary>
    public interface ITaggable
    {
        object Tag { get; }
    }

    /// <summary>文字列と相互に変換できる (ToString で文字列にする)</summary>
    public interface IStringConvertable
    {
        /// <summary>
        /// IniBase.FromStr fills an instance made by the parameterless constructor through this,
        /// and ToString gives the text back.
        /// </summary>
        void FromString(string str);
    }

    /// <summary>CSVの項目の括り方</summary>
    public enum CsvBracketMode
    {
        /// <summary>括らない</summary>
        Nothing,
        /// <summary>全て括る</summary>
        All,
        /// <summary>必要なときだけ括る</summary>
        Mix,
    }

    /// <summary>9方向</summary>
    public enum Way9
    {
        /// <summary>
        /// Values run row by row from 0, so a value is row * 3 + column: Right is 1 * 3 + 2 = 5.
        /// </summary>
        TopLeft, Top, TopRight,
        Left, Center, Right,
        BottomLeft, Bottom, BottomRight,
    }

    /// <summary>水平3方向</summary>
    public enum Way2H
    {
        Left, Center, Right,
    }
}
