/*
 * Lists the look choices for the custom buttons, captions, boolean boxes and legend layouts, and
 * the four edges; members take the values 0, 1, 2 and so on in the order written, so inserting or
 * reordering changes stored numbers.
 */
namespace Ralvero.Common.UI
{
    /// <summary>ButtonEx / CheckBoxEx の見た目</summary>
    public enum ButtonStyle
    {
        Normal, Default, Standard, Classic, Button, Flat, Light, White, Blue, Brush, Brush30_10_10, Command,
        Image, Text, Text22, Reflection, Vertical, Notbatai,
    }

    /// <summary>ButtonEx の背景画像の大きさ</summary>
    public enum ButtonBackgroundSizes
    {
        /// <summary>
        /// None is 0, so a field of this type left unset reads as None.
        /// </summary>
        None, Small, Medium, Large,
    }

    /// <summary>Caption の見た目</summary>
    public enum CaptionStyle
    {
        Normal, Default, Level, Level4, Panel, Panel_Title, Small, Small_Title,
    }

    /// <summary>BoolBox の見た目</summary>
    public enum BoolBoxStyle
    {
        Normal, Default, BoolOnly, Button, ExTwoButtonOneLine, Horizon, LeftAlign, Mini, Mono,
        RadioButton, Strict, Toggle, Vertical,
    }

    /// <summary>LegendView の並べ方</summary>
    public enum LegendItemAlignment
    {
        Left, LeftSmall, Right, Top, HorizonFill, LeftTopToRightBottom,
    }

    /// <summary>辺</summary>
    public enum Edge
    {
        /// <summary>
        /// Left is 0, so an unset Edge reads as Left.
        /// </summary>
        Left, Top, Right, Bottom,
    }
}
