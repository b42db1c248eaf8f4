using System;

namespace Keyence
{
#pragma warning disable CA1028
    /// <summary>
    /// SettingDepth
    /// </summary>
    enum SettingDepth : byte
    {
        /// <summary>
        /// Write
        /// </summary>
        Write = 0,

        /// <summary>
        /// Running
        /// </summary>
        Running = 1,

        /// <summary>
        /// Save
        /// </summary>
        Save = 2
    }

    /// <summary>
    /// ProfilePos
    /// </summary>
    enum ProfilePos : byte
    {
        /// <summary>
        /// Current
        /// </summary>
        Current = 0,

        /// <summary>
        /// Oldest
        /// </summary>
        Oldest = 1,

        /// <summary>
        /// Spec
        /// </summary>
        Spec = 2
    }

    /// <summary>
    /// MeasureDataInfo
    /// </summary>
    enum MeasureDataInfo : byte
    {
        /// <summary>
        /// Valid
        /// </summary>
        Valid = 0,

        /// <summary>
        /// Alarm
        /// </summary>
        Alarm = 1,

        /// <summary>
        /// Wait
        /// </summary>
        Wait = 2
    }

    /// <summary>
    /// ProfileBank
    /// </summary>
    enum ProfileBank : byte
    {
        /// <summary>
        /// Active
        /// </summary>
        Active = 0,

        /// <summary>
        /// Inactive
        /// </summary>
        Inactive = 1
    }

    /// <summary>
    /// BatchPos
    /// </summary>
    enum BatchPos : byte
    {
        /// <summary>
        /// Current
        /// </summary>
        Current = 0,

        /// <summary>
        /// Spec
        /// </summary>
        Spec = 2,

        /// <summary>
        /// Commited
        /// </summary>
        Commited = 3,

        /// <summary>
        /// CurrentOnly
        /// </summary>
        CurrentOnly = 4
    }

    /// <summary>
    /// JudgeResult
    /// </summary>
    [Flags]
    enum JudgeResult : byte
    {
        /// <summary>
        /// Hi
        /// </summary>
        Hi = 0x01,

        /// <summary>
        /// Go
        /// </summary>
        Go = 0x02,

        /// <summary>
        /// Lo
        /// </summary>
        Lo = 0x04
    }

    // 構造体
    // LJV7IF_ETHERNET_CONFIG
    struct LJV7IF_ETHERNET_CONFIG
    {
        // IPアドレス
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst = 4)]
        public byte[] abyIpAddress;

        // ポート番号
        public ushort wPortNo;

        // 予約
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst = 2)]
        public byte[] reserve;
    }

    // LJV7IF_PROFILE_INFO
    struct LJV7IF_PROFILE_INFO
    {
        // プロファイル取得数
        public byte byProfileCnt;

        // トリガ+エッジ
        public byte byEnvelope;

        // 予約
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst = 2)]
        public byte[] reserve;

        // プロファイルごとのデータ数
        public Int16 wProfDataCnt;

        // 予約
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst = 2)]
        public byte[] reserve2;

        // X開始座標
        public Int32 lXStart;

        // X座標間隔
        public Int32 lXPitch;
    }

    /// <summary>
    /// Structs here marshal with sequential layout. Field order, the byte-backed enums and every
    /// reserve array fix the native offsets. Here that is 1+1+2 bytes, then dwGetProfNo at offset
    /// 4, then 1+1+2, giving 12 bytes in all. Each byte[] must hold exactly SizeConst elements when
    /// marshalled, or marshalling fails.
    /// </summary>
    struct LJV7IF_GET_PROFILE_REQ
    {
        // 取得対象バンクNo
        public ProfileBank byTargetBank;

        // 取得位置モード
        public ProfilePos byPosMode;

        // 予約
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst = 2)]
        public byte[] reserve;

        // 取得開始プロファイルNo(指定位置:0～指定位置 ±取得プロファイル数)
        public uint dwGetProfNo;

        // 取得プロファイル数.0の場合、最大取得枚数分を取得
        public byte byGetProfCnt;

        // 消去指定
        public byte byErase;

        // 予約
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst = 2)]
        public byte[] reserve2;
    }

    /// <summary>
    /// Three uints, then a byte padded by 3 reserve bytes, giving 16 bytes.
    /// </summary>
    struct LJV7IF_GET_PROFILE_RSP
    {
        // カレントプロファイルNo
        public uint dwCurrentProfNo;

        // 一番古いプロファイルNo
        public uint dwOldestProfNo;

        // 取得した最初のプロファイルNo
        public uint dwGetTopProfNo;

        // 取得したプロファイルの枚数
        public byte byGetProfCnt;

        // 予約
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst = 3)]
        public byte[] reserve;
    }

    // プロファイルヘッダ構造体
    struct LJV7IF_PROFILE_HEADER
    {
        // 予約
        public uint reserve;

        // トリガカウンタ
        public uint dwTriggerCnt;

        // エンコーダカウンタ
        public uint dwEncoderCnt;

        // 予約
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst = 3)]
        public uint[] reserve2;
    }

    /// <summary>
    /// One reserved uint, so the struct is 4 bytes.
    /// </summary>
    struct LJV7IF_PROFILE_FOOTER
    {
        // 予約
        public uint reserve;
    }

    /// <summary>
    /// The 4 reserve bytes come first, putting dwSurface at offset 4. The struct is 16 bytes in
    /// all.
    /// </summary>
    struct LJV7IF_GET_STORAGE_REQ
    {
        // 予約
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst = 4)]
        public byte[] reserve;

        // 取得対象面No
        public uint dwSurface;

        // 取得開始プロファイルNo
        public uint dwStartNo;

        // 取得プロファイル数
        public uint dwDataCnt;
    }

    /// <summary>
    /// Two uints, then the 8-byte time embedded inline rather than as a pointer, giving 16 bytes.
    /// </summary>
    struct LJV7IF_GET_STORAGE_RSP
    {
        // 実際に取得したプロファイルの面メモリ先頭からのインデックス位置
        public uint dwStartNo;

        // 実際に取得したプロファイル数
        public uint dwDataCnt;

        // 1枚目のプロファイルの記録開始時刻
        public LJV7IF_TIME stBaseTime;
    }

    /// <summary>
    /// Each field is a single byte, so it holds 0 to 255. With the 2 reserve bytes the struct is 8
    /// bytes.
    /// </summary>
    struct LJV7IF_TIME
    {
        // 年
        public byte byYear;

        // 月
        public byte byMonth;

        // 日
        public byte byDay;

        // 時
        public byte byHour;

        // 分
        public byte byMinute;

        // 秒
        public byte bySecond;

        // 予約
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst = 2)]
        public byte[] reserve;
    }

    /// <summary>
    /// A single uint, so the request is 4 bytes.
    /// </summary>
    public struct LJV7IF_GET_STRAGE_STATUS_REQ
    {
        // 予約
        public uint dwRdArea;
    }

    /// <summary>
    /// Two uints, giving 8 bytes.
    /// </summary>
    struct LJV7IF_GET_STRAGE_STATUS_RSP
    {
        // 確保されている最大記録先面数
        public uint dwSurfaceCnt;

        // カレントプロファイルの記録先面
        public uint dwActiveSurface;
    }

    // mm単位測定関係
    struct LJV7IF_MEASURE_DATA
    {
        // データインフォ
        public MeasureDataInfo byDataInfo;

        // 判定結果
        public JudgeResult byJudge;

        // 予約
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst = 2)]
        public byte[] reserve;

        // データ
        public float fValue;
    }

    /// <summary>
    /// Three bytes plus 5 reserve bytes put dwStorageCnt at offset 8, aligned for a uint, giving 12
    /// bytes in all. Dropping or resizing the reserve array would shift that count.
    /// </summary>
    struct LJV7IF_STORAGE_INFO
    {
        // 記録動作状況表示
        public byte byStatus;

        // 記録動作中プログラムNo
        public byte byProgramNo;

        // 記録対象
        public byte byTarget;

        // 予約
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst = 5)]
        public byte[] reserve;

        // 記録済みプロファイルの数
        public uint dwStorageCnt;
    }
#pragma warning restore CA1028
}
