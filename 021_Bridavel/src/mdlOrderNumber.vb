Option Strict Off
Option Explicit On
''' <summary>
''' Command codes, each followed by the subtype numbers that belong to it. A subtype means something
''' only together with its command: Move_Pos, SMove_Pos and Jump_Always are all 1.
''' </summary>
Module mdlOrderNumber
    '===================これよりコード=========================

    '**********************
    'Move 命令のサブタイプ
    '**********************
    Public Const Move = 1  'Ｊ方向で位置決め動作を行う
    ''' <summary>
    ''' Move itself is also 1; one is a command code and the other a subtype, so the equal values do
    ''' not conflict.
    ''' </summary>
    Public Const Move_Pos = 1
    Public Const Move_Point = 2
    Public Const Move_AReg = 3
    Public Const Move_IReg = 4
    Public Const Move_Home = 5
    Public Const Move_Offset = 6

    '**********************
    'SMove 命令のサブタイプ
    '**********************
    Public Const SMove = 2  '直線（補間）で位置決め
    ''' <summary>
    ''' In the position-taking moves Pos 1, Point 2, AReg 3, PosGet 7 and RegGet 8 keep the same
    ''' numbers; Home and Offset do not, so check them against the constant of the command at hand.
    ''' </summary>
    Public Const SMove_Pos = 1  '実位置指定
    Public Const SMove_Point = 2  'ポイント番号指定
    Public Const SMove_AReg = 3  'A レジスタ指定
    Public Const SMove_IReg = 4  'I レジスタ指定
    Public Const SMove_Home = 5  'ホーム位置
    Public Const SMove_Offset = 6  'Offset 値指定
    Public Const SMove_PosGet = 7
    Public Const SMove_RegGet = 8
    Public Const SMove_ARegXYZ = 9
    Public Const SMove_ARegReg = 10

    '**********************
    'PMove 命令のサブタイプ
    '**********************
    Public Const PMove = 3   'Ｊ方向で位置決め実行
    Public Const PMove_Pos = 1  '実位置指定
    Public Const PMove_Point = 2  'ポイント番号指定
    Public Const PMove_AReg = 3  'A レジスタ指定
    Public Const PMove_IReg = 4  'I レジスタ指定
    ''' <summary>
    ''' PMove has no Home subtype, yet Offset stays 6 as in SMove, leaving 5 unused.
    ''' </summary>
    Public Const PMove_Offset = 6  'Offset 値指定
    Public Const PMove_PosGet = 7
    Public Const PMove_RegGet = 8


    '**********************
    'CMove2 命令のサブタイプ
    '**********************
    Public Const CMove2 = 4  '直線（補間）で位置決め
    ''' <summary>
    ''' The circular moves define no IReg, Home or Offset subtype, so 4 to 6 are unused.
    ''' </summary>
    Public Const CMove2_Pos = 1  '実位置指定
    Public Const CMove2_Point = 2  'ポイント番号指定
    Public Const CMove2_AReg = 3  'A レジスタ指定
    Public Const CMove2_PosGet = 7
    Public Const CMove2_RegGet = 8

    '**********************
    'CMove3 命令のサブタイプ
    '**********************
    Public Const CMove3 = 5   '円弧回転
    Public Const CMove3_Pos = 1  '実位置指定
    Public Const CMove3_Point = 2  'ポイント番号指定
    Public Const CMove3_AReg = 3  'A レジスタ指定
    Public Const CMove3_PosGet = 7
    Public Const CMove3_RegGet = 8

    '**********************
    'JMove 命令のサブタイプ
    '**********************
    Public Const JMove = 6  'Ｊ方向で速度を変えながら移動する
    ''' <summary>
    ''' JMove numbers its subtypes on its own scheme; its Offset is 2.
    ''' </summary>
    Public Const JMove_ANGLE = 1  '現位置から指定姿勢への移動
    Public Const JMove_Offset = 2  '移動量

    '**********************
    'VMove 命令のサブタイプ
    '**********************
    Public Const VMove = 7  '２点通過で位置決め
    ''' <summary>
    ''' VMove (7) is CMD_VMOVE and VMove_Offset has the value of TYPE_VMOVE_OFFSET in JobModule.
    ''' </summary>
    Public Const VMove_Offset = 1  '移動量指定
    Public Const VMove_IReg = 2

    '**********************
    'IfMove 命令のサブタイプ
    '**********************
    Public Const IfMove = 8  'センサーのシグナル入力でその位置を教示
    Public Const IfMove_Pos = 1  '実位置指定
    Public Const IfMove_Point = 2  'ポイント番号指定
    Public Const IfMove_AReg = 3  'A レジスタ指定
    Public Const IfMove_IReg = 4  'I レジスタ指定
    ''' <summary>
    ''' Offset is 5 here, as in Posi, but 6 in SMove and PMove.
    ''' </summary>
    Public Const IfMove_Offset = 5  'Offset 値指定

    '**********************
    'ExMove 命令のサブタイプ
    '**********************
    Public Const ExMove = 9  '実位置得ない拡張移動命令
    ''' <summary>
    ''' Subtype 1 is named Move here but holds the place other moves give to Pos.
    ''' </summary>
    Public Const ExMove_Move = 1  '実位置指定
    Public Const ExMove_Point = 2  'ポイント番号指定
    Public Const ExMove_AReg = 3  'A レジスタ指定
    Public Const ExMove_Home = 4  'ホーム位置

    '**********************
    'ExSMove 命令のサブタイプ
    '**********************
    Public Const ExSMove = 10 '直線補間（補間）で位置決め
    Public Const ExSMove_Pos = 1  '実位置指定
    Public Const ExSMove_Point = 2  'ポイント番号指定
    Public Const ExSMove_AReg = 3  'A レジスタ指定
    ''' <summary>
    ''' Home is 4 in the Ex moves but 5 in SMove and SMoveSp, so a test for 5 does not match an
    ''' ExSMove home step.
    ''' </summary>
    Public Const ExSMove_Home = 4  'ホーム位置
    Public Const ExSMove_PosGet = 7
    Public Const ExSMove_RegGet = 8
    Public Const ExSMove_ARegXYZ = 9
    Public Const ExSMove_ARegReg = 10

    '**********************
    'ExPMove 命令のサブタイプ
    '**********************
    Public Const ExPMove = 11  'Ｊ方向で位置決め実行
    Public Const ExPMove_Pos = 1  '実位置指定
    Public Const ExPMove_Point = 2  'ポイント番号指定
    Public Const ExPMove_AReg = 3  'A レジスタ指定
    Public Const ExPMove_PosGet = 7
    Public Const ExPMove_RegGet = 8

    '**********************
    'ExCMove2 命令のサブタイプ
    '**********************
    Public Const ExCMove2 = 12  '直線（補間）で位置決め
    Public Const ExCMove2_Pos = 1  '実位置指定
    Public Const ExCMove2_Point = 2  'ポイント番号指定
    Public Const ExCMove2_AReg = 3  'A レジスタ指定
    Public Const ExCMove2_PosGet = 7
    Public Const ExCMove2_RegGet = 8

    ''**********************
    ''ExCMove3 命令のサブタイプ
    ''**********************
    Public Const ExCMove3 = 13  '円弧回転
    Public Const ExCMove3_Pos = 1  '実位置指定
    Public Const ExCMove3_Point = 2  'ポイント番号指定
    Public Const ExCMove3_AReg = 3  'A レジスタ指定
    Public Const ExCMove3_PosGet = 7
    Public Const ExCMove3_RegGet = 8

    ''**********************
    ''Posi 命令のサブタイプ
    ''**********************
    Public Const Posi = 14 '教示データの登録
    Public Const Posi_Pos = 1  '実位置指定
    Public Const Posi_Point = 2  'ポイント番号指定
    Public Const Posi_AReg = 3  'A レジスタ指定
    Public Const Posi_IReg = 4  'I レジスタ指定
    Public Const Posi_Offset = 5  'Offset 値指定
    Public Const Posi_ARegDI = 6
    Public Const Posi_IRegDI = 7

    ''**********************
    ''Label 命令のサブタイプ
    ''**********************
    Public Const Label = 15 'ジャンプ先のラベル登録

    ''**********************
    ''Jump 命令のサブタイプ
    ''**********************
    Public Const Jump = 16 'ジャンプ命令
    ''' <summary>
    ''' JobJump repeats these seven subtype numbers and names one for one.
    ''' </summary>
    Public Const Jump_Always = 1  '無条件ジャンプ
    Public Const Jump_DI = 2  'DI 入力によるジャンプ
    Public Const Jump_DIPort = 3  'DI ポート入力によるジャンプ
    Public Const Jump_CountS = 4  'レジスタ加算条件成立による
    'ジャンプ
    Public Const Jump_CountC = 5  'カウント条件成立による
    'ジャンプ
    Public Const Jump_Timer = 6  'タイマ条件成立によるジャンプ
    Public Const Jump_Com = 7  'COM 番号指定ジャンプ

    ''**********************
    ''JobJump 命令のサブタイプ
    ''**********************
    Public Const JobJump = 17 '別ジョブへのジャンプ命令
    Public Const JobJump_Always = 1  '無条件ジャンプ
    Public Const JobJump_DI = 2  'DI 入力によるジャンプ
    Public Const JobJump_DIPort = 3  'DI ポート入力によるジャンプ
    Public Const JobJump_CountS = 4  'レジスタ加算条件成立による
    'ジャンプ
    Public Const JobJump_CountC = 5  'カウント条件成立による
    'ジャンプ
    Public Const JobJump_Timer = 6  'タイマ条件成立によるジャンプ
    Public Const JobJump_Com = 7  'COM 番号指定ジャンプ

    ''**********************
    ''Out 命令のサブタイプ
    ''**********************
    Public Const Out = 18 'プログラム出力
    Public Const Out_DO = 1  'DO 出力
    Public Const Out_DOport = 2  'DO ポート出力
    Public Const Out_Count = 3  'レジスタ加算条件成立による出力
    Public Const Out_DOTimer = 4  'DO タイマ出力
    Public Const Out_DoportT = 5  'DO ポートタイマ出力
    Public Const Out_CountT = 6  'レジスタ条件出力
    Public Const Out_Analog = 7  'アナログ出力

    ''**********************
    ''WaitDI 命令のサブタイプ
    ''**********************
    Public Const WaitDI = 19 'プログラム入力完了処理
    Public Const WaitDI_DI = 1  'DI1 入力
    Public Const WaitDI_DIport = 2  'DI ポート入力
    Public Const WaitDI_Count = 3  'レジスタ加算条件成立による入力完了

    ''**********************
    ''WaitTime 命令のサブタイプ
    ''**********************
    Public Const WaitTime = 20

    ''**********************
    ''CallJob 命令のサブタイプ
    ''**********************
    Public Const CallJob = 21 '別ジョブ呼びだし
    Public Const CallJob_Label = 1  '実ジョブの先頭にジャンプ指定
    Public Const CallJob_Count = 2  'カウント指定の先頭にジャンプ
    Public Const CallJob_RevLabel = 3  '実ジョブ再開位置
    Public Const CallJob_RevCount = 4  'カウント再開位置

    ''**********************
    ''ReturnJob 命令のサブタイプ
    ''**********************
    Public Const ReturnJob = 22

    ''**********************
    ''JobCall 命令のサブタイプ
    ''**********************
    Public Const JobCall = 23
    Public Const JobCall_Job = 1  'ジョブ指定呼び出し
    Public Const JobCall_Count = 2  'レジスタ数値によるジョブ呼び出し

    ''**********************
    ''JobRet 命令のサブタイプ
    ''**********************
    Public Const JobRet = 24
    Public Const JobRet_Always = 1  '無条件リターン
    Public Const JobRet_Label = 2  '指定ラベル位置へのリターン
    Public Const JobRet_Count = 3  'レジスタ数値によるラベルへのリターン

    ''**********************
    ''RegSet 命令のサブタイプ
    ''**********************
    Public Const RegSet = 25
    ''' <summary>
    ''' Subtypes run 1 to 11 without gaps.
    ''' </summary>
    Public Const RegSet_Pos = 1
    Public Const RegSet_Dir = 2
    Public Const RegSet_Reg = 3
    Public Const RegSet_Point = 4
    Public Const RegSet_Offset = 5
    Public Const RegSet_srcIndex = 6
    Public Const RegSet_dstIndex = 7   '20200706
    Public Const RegSet_PntIndex = 8
    Public Const RegSet_RST = 9
    Public Const RegSet_UXWJKL = 10
    Public Const RegSet_Element = 11

    ''**********************
    ''CountSet 命令のサブタイプ
    ''**********************
    Public Const CountSet = 26
    Public Const CountSet_Numeric = 1  '数値データによるカウントエリアの指定代入
    Public Const CountSet_Count = 2  'カウントエリアによるカウントエリアの指定代入
    Public Const CountSet_DIport = 3  'カウントエリアへの DI ポート入力データの代入
    Public Const CountSet_Length = 4   'カウントエリアへのODメーター代入

    ''**********************
    ''RegGet 命令のサブタイプ
    ''**********************
    Public Const RegGet = 27

    ''**********************
    ''Reg 命令のサブタイプ
    ''**********************
    Public Const Reg = 28    'レジスタの計算命令
    ''' <summary>
    ''' Reg is 28, CMD_REGCALC in JobModule; it stops at Div, and only Count adds a fifth subtype,
    ''' Count_Rem.
    ''' </summary>
    Public Const Reg_Plus = 1  '加算
    Public Const Reg_Minus = 2  '減算
    Public Const Reg_Multi = 3  '乗算
    Public Const Reg_Div = 4  '徐算

    ''**********************
    ''Count 命令のサブタイプ
    ''**********************
    Public Const Count = 29
    Public Const Count_Plus = 1  '加算
    Public Const Count_Minus = 2  '減算
    Public Const Count_Multi = 3  '乗算
    Public Const Count_Div = 4  '徐算
    Public Const Count_Rem = 5  '余算

    ''**********************
    ''SftWrite 命令のサブタイプ
    ''**********************
    Public Const SftWrite = 30

    ''**********************
    ''SftRead 命令のサブタイプ
    ''**********************
    Public Const SftRead = 31

    ''**********************
    ''WorldSft 命令のサブタイプ
    ''**********************
    Public Const WorldSft = 32
    Public Const WorldSft_PosReg = 1  '現在位置レジスタでの加減
    Public Const WorldSft_PntReg = 2  'ポイントレジスタでの加減
    Public Const WorldSft_RegReg = 3  'レジスタレジスタでの加減
    Public Const WorldSft_Cancel = 4  'シフトキャンセル

    ''**********************
    ''ParaSft 命令のサブタイプ
    ''**********************
    Public Const ParaSft = 33
    Public Const ParaSft_Pos = 1  '実位置でのシフト値設定
    Public Const ParaSft_Point = 2  'ポイント番号によるシフト設定
    Public Const ParaSft_AReg = 3  'A レジスタを利用したシフト設定
    Public Const ParaSft_PosReg = 4  '現在位置レジスタでの加減
    Public Const ParaSft_PntReg = 5  'ポイントレジスタでの加減
    Public Const ParaSft_RegReg = 6  'レジスタレジスタでの加減

    ''**********************
    ''RotSft 命令のサブタイプ
    ''**********************
    Public Const RotSft = 34
    ''' <summary>
    ''' Same six subtype numbers and names as ParaSft.
    ''' </summary>
    Public Const RotSft_Pos = 1  '実位置でのシフト値設定
    Public Const RotSft_Point = 2  'ポイント番号によるシフト設定
    Public Const RotSft_AReg = 3  'A レジスタを利用したシフト設定
    Public Const RotSft_PosReg = 4  '現在位置レジスタでの加減
    Public Const RotSft_PntReg = 5  'ポイントレジスタでの加減
    Public Const RotSft_RegReg = 6  'レジスタレジスタでの加減

    ''**********************
    ''SyncPosi 命令のサブタイプ
    ''**********************
    Public Const SyncPosi = 35
    Public Const SyncPosi_Start = 1
    Public Const SyncPosi_Cancel = 2
    Public Const SyncPosi_AxisSft = 3
    Public Const SyncPosi_Start2 = 4
    Public Const SyncPosi_Sens = 5
    Public Const SyncPosi_Sens2 = 6

    ''**********************
    ''ToolSft 命令のサブタイプ
    ''**********************
    Public Const ToolSft = 36   '工具座標系による実行中のシフト処理
    ''' <summary>
    ''' ToolSft is 36, which JobModule holds twice as CMD_TOOLSHIFT and CMD_TOOL_SFT;
    ''' ToolSft_Offset2 has the value of TYPE_TOOLSHIFT_OFFSET2.
    ''' </summary>
    Public Const ToolSft_Offset = 1  'Offset 値を参照してのシフト処理
    Public Const ToolSft_IReg = 2  'シフトレジスタを用いたシフト処理
    Public Const ToolSft_Cancel = 3
    Public Const ToolSft_Dir = 4   '20200707
    Public Const ToolSft_Offset2 = 5 '20200709
    Public Const ToolSft_IReg2 = 6   '20200707
    Public Const ToolSft_FillGap = 7  '20200707

    ''**********************
    ''LineSft 命令のサブタイプ
    ''**********************
    Public Const LineSft = 37   '工具座標系による実行中のシフト処理
    Public Const LineSft_Offset = 1  'Offset 値を参照してのシフト処理
    Public Const LineSft_IReg = 2  'シフトレジスタを用いたシフト処理
    ''' <summary>
    ''' LineSft_Skip has the value of TYPE_LINE_SFT_SKIP in JobModule.
    ''' </summary>
    Public Const LineSft_Skip = 3
    ''' <summary>
    ''' Cancel is 4 here but 3 in ToolSft, PosiSft and ToolCor.
    ''' </summary>
    Public Const LineSft_Cancel = 4

    '**********************
    'SftCancel 命令のサブタイプ
    '**********************
    Public Const SftCancel = 38
    ''' <summary>
    ''' Same value as TYPE_SHT_CANCEL_ALL in JobModule.
    ''' </summary>
    Public Const SftCancel_All = 1  '全シフトのキャンセル
    Public Const SftCancel_Each = 2

    '**********************
    'Speed 命令のサブタイプ
    '**********************
    Public Const Speed = 39
    Public Const Speed_Velocity = 1
    Public Const Speed_Reorient = 2  '切り返し速度
    Public Const Speed_Posi = 3  '速度引継ぎによる位置決め速度
    Public Const Speed_Cancel = 4  '速度指定の解除

    '**********************
    'JobLoad 命令のサブタイプ
    '**********************
    Public Const JobLoad = 40
    Public Const JobLoad_Job = 1  'ジョブ指定による読み込み
    Public Const JobLoad_Count = 2  'カウント指定による読み込み

    '**********************
    'JobDel 命令のサブタイプ
    '**********************
    Public Const JobDel = 41
    Public Const JobDel_Job = 1  'ジョブ指定による消去
    Public Const JobDel_Count = 2  'カウント指定による消去

    '**********************
    'IntEnable 命令のサブタイプ
    '**********************
    Public Const IntEnable = 42
    Public Const IntEnable_ONOFF = 1
    Public Const IntEnable_Count = 2  'レジスタによる割り込み許可

    '**********************
    'TimerSet 命令のサブタイプ
    '**********************
    Public Const TimerSet = 43

    '**********************
    'Transmit 命令のサブタイプ
    '**********************
    Public Const Transmit = 44
    Public Const Transmit_Monitor = 1
    Public Const Transmit_Count = 2  'レジスタによる送信処理
    Public Const Transmit_Reg = 3  'Areg posget  2024   K_UD_set_aregNN

    '**********************
    'Recieve   命令のサブタイプ
    '**********************
    Public Const Recieve = 45
    Public Const Recieve_Job = 1
    Public Const Recieve_WData = 2
    Public Const Recieve_Count = 3  'レジスタによる受信処理
    Public Const Recieve_Reg = 4  '20200706

    '**********************
    'SrchSft 命令のサブタイプ
    '**********************
    Public Const SrchSft = 46
    ''' <summary>
    ''' Subtype 10 is skipped, Stick4 being 11; JobModule's SrchSft_Horiz1 and SrchSft_Horiz2 repeat
    ''' 4 and 5.
    ''' </summary>
    Public Const SrchSft_1Dir = 1  '片一方向サーチ
    Public Const SrchSft_DownLR = 2  'サーチシフト  (横下向き)  左右
    Public Const SrchSft_DownBR = 3  'サーチシフト  (横下向き)  奥手前
    Public Const SrchSft_HorizonRB = 4  'サーチシフト  (横向き)  右左
    Public Const SrchSft_HorizonBR = 5  'サーチシフト  (横向き)  奥手前
    Public Const SrchSft_Stick1 = 6  'スティックサーチシフト Ｘ方向
    Public Const SrchSft_Stick2 = 7  'スティックサーチシフト Ｙ方向
    Public Const SrchSft_Width = 8  '幅寄せ
    Public Const SrchSft_Stick3 = 9  'スティックサーチシフト Ｚ方向
    Public Const SrchSft_Stick4 = 11  'スティックサーチシフト Ａ軸方向

    '**********************
    'Search 命令のサブタイプ
    '**********************
    Public Const Search = 47
    ''' <summary>
    ''' Mirrors SrchSft value for value, including the gap at 10.
    ''' </summary>
    Public Const Search_1Dir = 1  '片一方向サーチ
    Public Const Search_DownLR = 2  'サーチシフト  (横下向き)  左右
    Public Const Search_DownBR = 3  'サーチシフト  (横下向き)  奥手前
    Public Const Search_HorizonRB = 4  'サーチシフト  (横向き)  右左
    Public Const Search_HorizonBR = 5  'サーチシフト  (横向き)  奥手前
    Public Const Search_Stick1 = 6  'スティックサーチシフト Ｘ方向
    Public Const Search_Stick2 = 7  'スティックサーチシフト Ｙ方向
    Public Const Search_Width = 8  '幅寄せ
    Public Const Search_Stick3 = 9  'スティックサーチシフト Ｚ方向
    Public Const Search_Stick4 = 11  'スティックサーチシフト Ａ軸方向

    '**********************
    'Weave 命令のサブタイプ
    '**********************
    Public Const Weave = 48
    ''' <summary>
    ''' Weave_Sin and Weave_FillGap have the values of TYPE_WEAVE_SIN and TYPE_WEAVE_FILLGAP in
    ''' JobModule.
    ''' </summary>
    Public Const Weave_Sin = 1                '通常ウィービング
    Public Const Weave_Wrist = 2
    Public Const Weave_Other = 3
    Public Const Weave_FillGap = 4
    Public Const Weave_FillGap2 = 5
    Public Const Weave_FGCancel = 6
    Public Const Weave_Zweave = 7
    Public Const Weave_World = 8

    '**********************
    'WeaveEnd 命令のサブタイプ
    '**********************
    Public Const WeaveEnd = 49 'ウィービング途中終了

    '**********************
    'Weld 命令のサブタイプ
    '**********************
    Public Const Weld = 50
    ''' <summary>
    ''' Weld (50) is WELD_CMD and CMD_WELD in JobModule, and Weld_Set has the value of
    ''' TYPE_WELD_COND.
    ''' </summary>
    Public Const Weld_Set = 1
    Public Const Weld_Slops = 2
    Public Const Weld_CornerSlopF = 3

    '**********************
    'WeldEnd 命令のサブタイプ
    '**********************
    Public Const WeldEnd = 51

    ''' <summary>
    ''' PosiSft takes 53, between WeldEnd (51) and Macro (54); 52 is unused here.
    ''' </summary>
    Public Const PosiSft = 53 '20200714
    Public Const PosiSft_Offset = 1
    Public Const PosiSft_IReg = 2
    Public Const PosiSft_Cancel = 3

    '**********************
    'Macro 命令のサブタイプ
    '**********************
    Public Const Macro = 54
    ''' <summary>
    ''' Macro (54) is MACRO_CMD in JobModule.
    ''' </summary>
    Public Const MacroA = 1
    Public Const MacroB = 2
    Public Const MacroC = 3
    Public Const MacroD = 4
    Public Const MacroE = 5


    ''' <summary>
    ''' EndJob (57) is JOB_END in JobModule; 55 and 58 to 63 are unassigned here.
    ''' </summary>
    Public Const StopJob = 56
    Public Const EndJob = 57

    Public Const ToolCor = 64
    Public Const ToolCor_Offset = 1
    Public Const ToolCor_IReg = 2
    Public Const ToolCor_Cancel = 3

    Public Const Tandem = 68
    Public Const Tandem_Double = 1
    Public Const Tandem_Single = 2

    Public Const ArcSens = 69
    ''' <summary>
    ''' ArcSens (69) is CMD_ARC_SENS; its subtypes run 1 to 15 without gaps.
    ''' </summary>
    Public Const ArcSens_Track = 1
    Public Const ArcSens_Memo = 2
    Public Const ArcSens_RMemo = 3
    Public Const ArcSens_Cancel = 4
    Public Const ArcSens_Track2 = 5
    Public Const ArcSens_Gap = 6
    Public Const ArcSens_BurnThrough = 7
    Public Const ArcSens_Volt = 8
    Public Const ArcSens_GapMemo = 9
    Public Const ArcSens_GapRMemo = 10
    Public Const ArcSens_Penetr = 11
    Public Const ArcSens_GCorr = 12
    Public Const ArcSens_GBead = 13
    Public Const ArcSens_TrackT = 14
    Public Const ArcSens_Track2T = 15

    '省略"　これよりコード"
    '==============================================================================
    ' Function   : 繰り返し用の命令
    Public Const repLabel = 70
    ''' <summary>
    ''' The repeat commands take the consecutive codes 70 to 74.
    ''' </summary>
    Public Const repCount = 71
    Public Const repReg = 72    '20200711
    Public Const repPoint = 73
    Public Const repRec = 74
    '==============================================================================
    'Function   : SMove命令(速度を直指定)用の命令
    '------------------------------------------------------------------------------
    Public Const SMoveSp = 82
    ''' <summary>
    ''' Each Sp command is its base command plus 80 and keeps its subtype numbers: SMove 2 to 82,
    ''' PMove 3 to 83, CMove2 4 to 84, CMove3 5 to 85, VMove 7 to 87, IfMove 8 to 88, ExSMove 10 to
    ''' 90, ExPMove 11 to 91, ExCMove2 12 to 92, ExCMove3 13 to 93. Move, JMove and ExMove have no
    ''' Sp form, so 81, 86 and 89 are unused.
    ''' </summary>
    Public Const SMoveSp_Pos = 1  '実位置指定
    Public Const SMoveSp_Point = 2  'ポイント番号指定
    Public Const SMoveSp_AReg = 3  'A レジスタ指定
    Public Const SMoveSp_IReg = 4  'I レジスタ指定
    Public Const SMoveSp_Home = 5  'ホーム位置
    Public Const SMoveSp_Offset = 6  'Offset 値指定
    Public Const SMoveSp_PosGet = 7
    Public Const SMoveSp_RegGet = 8
    Public Const SMoveSp_ARegXYZ = 9
    Public Const SMoveSp_ARegReg = 10

    '==============================================================================
    'Function   : PMove命令(速度を直指定)用の命令
    '------------------------------------------------------------------------------
    Public Const PMoveSp = 83
    Public Const PMoveSp_Pos = 1  '実位置指定
    Public Const PMoveSp_Point = 2  'ポイント番号指定
    Public Const PMoveSp_AReg = 3  'A レジスタ指定
    Public Const PMoveSp_IReg = 4  'I レジスタ指定
    Public Const PMoveSp_Offset = 6  'Offset 値指定
    Public Const PMoveSp_PosGet = 7
    Public Const PMoveSp_RegGet = 8

    '==============================================================================
    'Function   : CMove2命令(速度を直指定)用の命令
    '------------------------------------------------------------------------------
    Public Const CMove2Sp = 84
    Public Const CMove2Sp_Pos = 1  '実位置指定
    Public Const CMove2Sp_Point = 2  'ポイント番号指定
    Public Const CMove2Sp_AReg = 3  'A レジスタ指定
    Public Const CMove2Sp_PosGet = 7
    Public Const CMove2Sp_RegGet = 8

    '==============================================================================
    'Function   : CMove3命令(速度を直指定)用の命令
    '------------------------------------------------------------------------------
    Public Const CMove3Sp = 85
    Public Const CMove3Sp_Pos = 1  '実位置指定
    Public Const CMove3Sp_Point = 2  'ポイント番号指定
    Public Const CMove3Sp_AReg = 3  'A レジスタ指定
    Public Const CMove3Sp_PosGet = 7
    Public Const CMove3Sp_RegGet = 8

    '==============================================================================
    'Function   : VMove命令(速度を直指定)用の命令
    '------------------------------------------------------------------------------
    Public Const VMoveSp = 87
    Public Const VMoveSp_Offset = 1  '移動量指定
    Public Const VMoveSp_IReg = 2

    '==============================================================================
    'Function   : IMove命令(速度を直指定)用の命令
    '------------------------------------------------------------------------------
    Public Const IfMoveSp = 88
    Public Const IfMoveSp_Pos = 1  '実位置指定
    Public Const IfMoveSp_Point = 2  'ポイント番号指定
    Public Const IfMoveSp_AReg = 3  'A レジスタ指定
    Public Const IfMoveSp_IReg = 4  'I レジスタ指定
    Public Const IfMoveSp_Offset = 5  'Offset 値指定

    '==============================================================================
    'Function   : ExSMove命令(速度を直指定)用の命令
    '------------------------------------------------------------------------------
    Public Const ExSMoveSp = 90
    ''' <summary>
    ''' Home stays 4 as in ExSMove, not 5 as in SMoveSp.
    ''' </summary>
    Public Const ExSMoveSp_Pos = 1  '実位置指定
    Public Const ExSMoveSp_Point = 2  'ポイント番号指定
    Public Const ExSMoveSp_AReg = 3  'A レジスタ指定
    Public Const ExSMoveSp_Home = 4  'ホーム位置
    Public Const ExSMoveSp_PosGet = 7
    Public Const ExSMoveSp_RegGet = 8
    Public Const ExSMoveSp_ARegXYZ = 9
    Public Const ExSMoveSp_ARegReg = 10

    '==============================================================================
    'Function   : ExPMove命令(速度を直指定)用の命令
    '------------------------------------------------------------------------------
    Public Const ExPMoveSp = 91
    Public Const ExPMoveSp_Pos = 1  '実位置指定
    Public Const ExPMoveSp_Point = 2  'ポイント番号指定
    Public Const ExPMoveSp_AReg = 3  'A レジスタ指定
    Public Const ExPMoveSp_PosGet = 7
    Public Const ExPMoveSp_RegGet = 8

    '==============================================================================
    'Function   : ExCMove2命令(速度を直指定)用の命令
    '------------------------------------------------------------------------------
    Public Const ExCMove2Sp = 92
    Public Const ExCMove2Sp_Pos = 1  '実位置指定
    Public Const ExCMove2Sp_Point = 2  'ポイント番号指定
    Public Const ExCMove2Sp_AReg = 3  'A レジスタ指定
    Public Const ExCMove2Sp_PosGet = 7
    Public Const ExCMove2Sp_RegGet = 8

    '==============================================================================
    'Function   : ExCMove3命令(速度を直指定)用の命令
    '------------------------------------------------------------------------------
    Public Const ExCMove3Sp = 93
    Public Const ExCMove3Sp_Pos = 1  '実位置指定
    Public Const ExCMove3Sp_Point = 2  'ポイント番号指定
    Public Const ExCMove3Sp_AReg = 3  'A レジスタ指定
    Public Const ExCMove3Sp_PosGet = 7
    Public Const ExCMove3Sp_RegGet = 8

    Public Const SyncRobo = 94
    Public Const SyncRobo_DI = 1
    Public Const SyncRobo_DIPort = 2

    Public Const LaserSearch = 95
    Public Const LaserSearch_Line = 1
    Public Const LaserSearch_Square = 2

    Public Const WireExtAdj = 96

    Public Const Vision = 97
    Public Const Vision_Read = 1
    Public Const Vision_Write = 2
    Public Const Vision_GetNum = 3
    Public Const Vision_GetCount = 4

    Public Const WeldLog = 98
    Public Const WeldLog_Start = 1
    Public Const WeldLog_Cancel = 2

    Public Const Force = 99
    Public Const Force_SensFit = 1
    Public Const Force_TorqFit = 2
    Public Const Force_SensIns = 3

    Public Const KOMMICS = 121
    ''' <summary>
    ''' KOMMICS takes 121; 100 to 120 are unused in this list.
    ''' </summary>
    Public Const KOMMICS_Code = 1
    Public Const KOMMICS_OC = 2
    Public Const KOMMICS_Func = 3
    Public Const KOMMICS_End = 4

    '非接触センサ
    Public Const VisionK = 122
    Public Const VisionK_3DSet = 1
    Public Const VisionK_3DStart = 2
    Public Const VisionK_3DGet = 3

    '123 : Grinder サブタイプ
    Public Const Grinder = 123
    ''' <summary>
    ''' Grinder and GrinderEnd take 123 and 124 and define no subtypes.
    ''' </summary>
    Public Const GrinderEnd = 124

    '===================ここまでコード=========================

    '以下の命令は仮定義
    Public Const Point = 127
End Module
