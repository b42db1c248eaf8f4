using System.ComponentModel;

namespace Ralvero.Common.UI
{
    /// <summary>
    /// プロパティグリッドでプロパティを展開して見せる変換 (コメントは各プロパティの Description)。
    /// </summary>
    public class CommentPropertyConverter : ExpandableObjectConverter
    {
    }
}
