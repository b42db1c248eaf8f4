using System;

namespace Keyence
{
#pragma warning disable

    /// <summary>
    /// 高速データ通信受信時のコールバック関数
    /// </summary>
    /// <param name="buffer">取得したプロファイルデータの格納先</param>
    /// <param name="size">取得サイズ</param>
    /// <param name="count">取得回数</param>
    /// <param name="notify">通知用コード</param>
    /// <param name="user">ユーザ指定のコールバックで戻される値</param>
    [System.Runtime.InteropServices.UnmanagedFunctionPointer(System.Runtime.InteropServices.CallingConvention.Cdecl)]
    delegate void HightSpeedDataCallBack(System.IntPtr buffer, System.UInt32 size, System.UInt32 count, System.UInt32 notify, System.UInt32 user);

#pragma warning restore
}
