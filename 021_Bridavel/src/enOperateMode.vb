''' <summary>
''' ロボットの運転モード(CCommPosition が受信して g_OperateMode に置く値、OperationModeEnum と同じ番号)
''' </summary>
Public Enum enOperateMode As Short
    nHOME = &H2     '原点
    nTEACH = &H3    '教示
    nMEM = &H4      '再生(溶接)
    nCHECK = &H5    '確認(試運転)
End Enum
