namespace Ralvero.Common.UI
{
    /// <summary>ButtonEx / CheckBoxEx の見た目</summary>
    public enum ButtonStyle
    {
        Normal, Default, Standard, Classic, Button, Flat, Light, White, Blue, Brush, Command,
        Image, Text, Reflection, Vertical, Notbatai,
    }

    /// <summary>ButtonEx の背景画像の大きさ</summary>
    public enum ButtonBackgroundSizes
    {
        None, Small, Medium, Large,
    }

    /// <summary>Caption の見た目</summary>
    public enum CaptionStyle
    {
        Normal, Default, Level, Panel, Small,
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
        Left, Top, Right, Bottom,
    }
}
