using System.Collections.Generic;
using System.Runtime.CompilerServices;
using OpenCvSharp;

namespace Ralvero.Common.IA
{
    /// <summary>
    /// 変換可能
    /// </summary>
    public interface ICodeConvertable
    {
        /// <summary>
        /// キー
        /// </summary>
        string Key { get; set; }

        /// <summary>
        /// コード変換
        /// </summary>
        /// <returns></returns>
        List<string> ToCode();
    }
}
