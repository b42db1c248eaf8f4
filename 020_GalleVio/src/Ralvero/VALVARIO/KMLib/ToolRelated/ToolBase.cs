using System.Runtime.Serialization;

namespace Ralvero.VALVARIO.KMLib.ToolRelated
{
    /// <summary>工具の仕様(サーバーの工具仕様一覧の要素)</summary>
    [DataContract]
    public class ToolBase
    {
        /// <summary>径が未設定のときの径</summary>
        public const double DiaDefault = 0;

        /// <summary>工具径</summary>
        [DataMember] public double Dia { get; set; } = DiaDefault;

        /// <summary>工具番号の表示("T1"、H番号なら"H1")</summary>
        /// <param name="no">工具番号</param>
        /// <param name="isH">H番号で表すか</param>
        public static string NoToStr(int no, bool isH) => (isH ? "H" : "T") + no;
    }
}
