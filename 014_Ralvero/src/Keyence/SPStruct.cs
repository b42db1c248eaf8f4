namespace Keyence
{
#pragma warning disable CA1028
    /// <summary>
    /// LJV7IF_GET_BATCH_PROFILE_ADVANCE_REQ
    /// </summary>
    struct LJV7IF_GET_BATCH_PROFILE_ADVANCE_REQ
    {
        /// <summary>
        /// posModeの種類を指定
        /// </summary>
        public BatchPos byPosMode;

        /// <summary>
        /// 予約
        /// </summary>
        [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst = 3)]
        public byte[] reserve;

        /// <summary>
        /// バッチ取得開始バッチ番号 ※1
        /// </summary>
        public uint dwGetBatchNo;

        /// <summary>
        /// 取得開始プロファイル番号指定
        /// </summary>
        public uint dwGetProfNo;

        /// <summary>
        /// プロファイル取得数 ※2
        /// </summary>
        public byte byGetProfCnt;

        /// <summary>
        /// 予約
        /// </summary>
        [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst = 3)]
        public byte[] reserve2;
    }

    /// <summary>
    /// LJV7IF_GET_BATCH_PROFILE_ADVANCE_RSP
    /// </summary>
    struct LJV7IF_GET_BATCH_PROFILE_ADVANCE_RSP
    {
        /// <summary>
        /// バッチ取得開始バッチ番号
        /// </summary>
        public uint dwGetBatchNo;

        /// <summary>
        /// 要求された期間に受信したバッチ数
        /// </summary>
        public uint dwGetBatchProfCnt;

        /// <summary>
        /// 取得した最初のプロファイル番号
        /// </summary>
        public uint dwGetBatchTopProfNo;

        /// <summary>
        /// 取得したデータ数
        /// </summary>
        public byte byGetProfCnt;

        /// <summary>
        /// 予約
        /// </summary>
        [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst = 3)]
        public byte[] reserve;
    }

    /// <summary>
    /// LJV7IF_GET_BATCH_PROFILE_STORAGE_RSP
    /// </summary>
    struct LJV7IF_GET_BATCH_PROFILE_STORAGE_RSP
    {
        /// <summary>
        /// バッチ取得開始バッチ番号
        /// </summary>
        public uint dwGetBatchNo;

        /// <summary>
        /// 要求された期間に受信したバッチ数
        /// </summary>
        public uint dwGetBatchProfCnt;

        /// <summary>
        /// 取得した最初のプロファイル番号
        /// </summary>
        public uint dwGetBatchTopProfNo;

        /// <summary>
        /// 取得したデータ数
        /// </summary>
        public byte byGetProfCnt;

        /// <summary>
        /// 予約
        /// </summary>
        [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst = 3)]
        public byte[] reserve;

        /// <summary>
        /// 1枚目のプロファイルの記録開始時刻
        /// </summary>
        public Keyence.LJV7IF_TIME stBaseTime;
    }

    /// <summary>
    /// ハイスピード通信用構造体
    /// </summary>
    struct LJV7IF_HIGH_SPEED_PRE_START_REQ
    {
        /// <summary>
        /// 送信データ
        /// </summary>
        public byte bySendPos;

        /// <summary>
        /// 予約
        /// </summary>
        [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst = 3)]
        public byte[] reserve;
    }
#pragma warning restore CA1028
}
