Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.IO

Public Class frmRemoteCmdSrv

    ''' <summary>フォームのインスタンス。</summary>
    Private Shared _instance As frmRemoteCmdSrv

    ''' <summary>フォームのインスタンス。</summary>
    Public Shared ReadOnly Property Instance As frmRemoteCmdSrv
        Get
            ' Creates the form when none exists yet or the previous one has been closed and
            ' disposed, so callers get a usable instance after reopening.
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmRemoteCmdSrv
            End If
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' Holds the server state that is passed as the async state to every Begin call: the listening
    ''' socket, the accepted client socket, a fixed receive buffer and a stream that collects chunks
    ''' until a NUL-terminated command is complete. One instance is reused for every connection, and
    ''' StopServer resets it between them.
    ''' </summary>
    Private Class AsyncStateObject
        Public ReceptionSocket As Socket
        Public ReceiveSocket As Socket
        '
        Public ReceiveBuffer As Byte()
        Public ReceivedData As MemoryStream
        '
        Public ReceptionPortNo As Integer

        Public Sub New(PortNo As Integer)
            ReceptionPortNo = PortNo
            ReceptionSocket = Nothing
            ReceiveSocket = Nothing
            ' VB array bounds are upper indexes, so mc_BufferSize - 1 gives exactly 1024 bytes. A
            ' longer command arrives over several receive callbacks.
            ReceiveBuffer = New Byte(mc_BufferSize - 1) {}
            ReceivedData = New System.IO.MemoryStream
        End Sub
    End Class

    'tagFile_JobFile2Binaryを呼び出すためのコマンド文字列
    Const mc_Cmd_JF2B As String = "JobFile2Binary"
    '--- OKメッセージ ---
    Const mc_ResOK As String = "OK,"
    '--- NGメッセージ ---
    Const mc_ResNG As String = "NG,"

    '--- NGメッセージ(エラーメッセージ) ---
    '無効なコマンド
    Const mc_ErrMsg_IC As String = "Invalid command"
    'ファイルが存在しない
    Const mc_ErrMsg_FiNF As String = "File not found"
    'フォルダが存在しない
    Const mc_ErrMsg_FoNF As String = "Folder not found"
    '構文エラー
    Const mc_ErrMsg_SE As String = "Syntax error"
    'ポート番号
    Const mc_PortNo As Integer = 65000
    '受信バッファサイズ
    Const mc_BufferSize As Integer = 1024

    'ソケット受信タイムアウト
    Const mc_ReceiveTimeout As Integer = 30000

    'ジョブエディタ制御管理
    Private m_CEditorMgr As ClsEditorMgr
    '接続サーバ/クライアントパラメタ
    Private m_AsyncStateObject As AsyncStateObject = Nothing
    'コマンド実行結果
    Private m_StatusText As String = ""

    'タイムアウト設定有効/無効フラグ（クロススレッド更新用）
    Private m_TimerEnabled As Boolean

    Private Sub frmRemoteCmdSrv_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'ジョブエディタオブジェクトを取得
        m_CEditorMgr = ClsEditorMgr.Instance

        ' If the job definition cannot be read, the form closes before any socket is opened.
        ' m_AsyncStateObject then stays Nothing, so FormClosed skips StopServer.
        If Not m_CEditorMgr.ReadJobDef("") Then
            Me.Close()
            Exit Sub
        End If

        'コントロール状態を設定
        g_DispCtrl.m_Control = True

        'タイトル設定
        Me.Text = My.Resources.str1 & "  V" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision

        '[閉じる]ボタンのテキスト設定
        cmdClose.Text = My.Resources.str190

        'サーバ起動
        m_AsyncStateObject = New AsyncStateObject(mc_PortNo)
        ' Listening starts on loopback port 65000. From here on the work runs in socket callbacks
        ' on pool threads, and they reach the timeout timer only through Invoke.
        StartAccept(m_AsyncStateObject)

    End Sub

    ''' <summary>
    ''' フォームクローズ時処理
    ''' </summary>
    Private Sub frmRemoteCmdSrv_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        'サーバが起動している場合は停止する
        If m_AsyncStateObject IsNot Nothing Then
            StopServer(m_AsyncStateObject)
        End If

        'コントロール状態を解除
        g_DispCtrl.m_Control = False

    End Sub

    ''' <summary>
    ''' [閉じる]ボタンクリック時処理
    ''' </summary>
    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click

        'フォームを閉じる
        Me.Close()

    End Sub

    ''' <summary>
    ''' 受信タイムアウト時間をセット
    ''' </summary>
    ''' <param name="Enabled">[IN] True:有効 False:無効</param>
    Private Sub ReceiveTimerCtrl(Enabled As Boolean)

        'メンバ変数に設定（クロススレッド更新対策）
        m_TimerEnabled = Enabled

        'Invokeで同期コントロールを呼び出し
        Me.Invoke(New Action(AddressOf Me._ReceiveTimerCtrl))


    End Sub

    ''' <summary>
    ''' 受信タイムアウト時間をセット（メインスレッド）
    ''' </summary>
    Private Sub _ReceiveTimerCtrl()

        'タイムアウト時間設定
        Me.ReceiveTimeoutTimer.Interval = mc_ReceiveTimeout
        'タイマ更新
        Me.ReceiveTimeoutTimer.Enabled = m_TimerEnabled

    End Sub


    ''' <summary>
    ''' サーバ起動
    ''' </summary>
    ''' <param name="ASO">[IN] 通信管理クラス</param>
    Private Sub StartAccept(ASO As AsyncStateObject)

        'ソケット作成
        ASO.ReceptionSocket = New Socket(SocketType.Stream, ProtocolType.Tcp)
        '直前の接続がTIME_WAITでも同じポートで待ち受けられるようにする
        ASO.ReceptionSocket.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
        'ソケット起動
        ASO.ReceptionSocket.Bind(New IPEndPoint(IPAddress.Loopback, ASO.ReceptionPortNo))
        ' The backlog is one, and only one BeginAccept is outstanding at a time. A new accept
        ' starts only after EndCmdProc or the timeout tick tears the current connection down, so
        ' clients are served one at a time.
        ASO.ReceptionSocket.Listen(1)

        'ソケット待受開始
        ASO.ReceptionSocket.BeginAccept(New AsyncCallback(AddressOf AcceptCallback), ASO)

    End Sub

    ''' <summary>
    ''' 接続待受コールバック関数
    ''' </summary>
    ''' <param name="AR">[IN] 通信管理クラス</param>
    Private Sub AcceptCallback(AR As IAsyncResult)

        ' The state object passed to BeginAccept comes back here, so every callback works on the
        ' same shared instance.
        Dim ASO As AsyncStateObject = CType(AR.AsyncState, AsyncStateObject)

        '接続待受ソケットがすでに閉じている場合は終了
        If ASO.ReceptionSocket Is Nothing Then
            ' StopServer clears ReceptionSocket before closing it. Closing completes the pending
            ' accept, and this check makes that callback quit instead of using the closed socket.
            Exit Sub
        End If

        '接続待受終了
        Try
            ' EndAccept throws when the listener was closed under a pending accept. The code that
            ' closed it is the one that restarts listening.
            ASO.ReceiveSocket = ASO.ReceptionSocket.EndAccept(AR)
        Catch ex As Exception
            '接続待受ソケットが閉じられた場合は終了（再起動は閉じた側で行う）
            Exit Sub
        End Try

        'データ受信開始
        StartReceive(ASO)

    End Sub

    ''' <summary>
    ''' データ受信開始
    ''' </summary>
    ''' <param name="ASO">[IN] 通信管理クラス</param>
    ''' <remarks></remarks>
    Private Sub StartReceive(ASO As AsyncStateObject)

        'データ受信を開始
        ASO.ReceiveSocket.BeginReceive(ASO.ReceiveBuffer, 0, ASO.ReceiveBuffer.Length,
                                       SocketFlags.None, AddressOf ReceiveDataCallback, ASO)

        'ソケットタイムアウト設定
        ReceiveTimerCtrl(True)

    End Sub

    ''' <summary>
    ''' データ受信完了イベント
    ''' </summary>
    ''' <param name="AR">[IN] 通信管理クラス</param>
    ''' <remarks></remarks>
    Private Sub ReceiveDataCallback(AR As IAsyncResult)

        Dim ASO As AsyncStateObject = CType(AR.AsyncState, AsyncStateObject)
        ' Requests and replies are both encoded as UTF-8.
        Dim m_encoding As Encoding = System.Text.Encoding.GetEncoding("utf-8")

        Dim m_ResText As String

        '受信ソケットがすでに閉じている場合は終了
        If ASO.ReceiveSocket Is Nothing Then
            ' StopServer clears ReceiveSocket, for example after the 30-second timeout tick, so a
            ' late receive completion ends here.
            Return
        End If

        'データ目の前につぎのデータがきた場合、
        'このデータ目の前のデータが到着するまで飛ばされないよう、
        'このタイミングでタイマー止める
        ReceiveTimerCtrl(False)

        ' StartReceive armed the timer, and it is stopped above while this chunk is handled. The
        ' next StartReceive arms it again, so the 30 seconds measure silence between chunks rather
        ' than the whole request.
        Dim m_recv As Integer
        '１．受信データ数
        Try
            m_recv = ASO.ReceiveSocket.EndReceive(AR)
        Catch ex As SocketException When ex.SocketErrorCode <> SocketError.OperationAborted
            ' A real socket failure, meaning anything other than an abort caused by the server's
            ' own Close, drops the client without a reply and restarts listening. Aborted or
            ' disposed sockets fall to the next handler, which leaves the restart to whoever
            ' closed them.
            EndCmdProc(ASO)
            Exit Sub
        Catch ex As Exception
            '受信ソケットが閉じられた場合は終了（再起動は閉じた側で行う）
            Exit Sub
        End Try

        ' Zero bytes means the client closed its side. The partial request is discarded and the
        ' server restarts.
        If m_recv <= 0 Then
            EndCmdProc(ASO)
            Exit Sub
        End If

        ' Chunks build up in ReceivedData across callbacks until a terminator is found.
        ASO.ReceivedData.Write(ASO.ReceiveBuffer, 0, m_recv)

        ' Bytes already waiting in the socket mean the request is still arriving, so another
        ' receive is issued before any parsing.
        If ASO.ReceiveSocket.Available > 0 Then
            ' ２・・・・・・１個目がm_recvバイト受信完了したとき、続きのデータがAvailableバイト到着している場合
            '            全受信完了を待つためにもう一度受信処理を行う
            Try
                ' StartReceive throws ObjectDisposedException if the timeout tick closed the
                ' socket in the meantime. EndCmdProc then resets the state and restarts.
                StartReceive(ASO)
            Catch ex As ObjectDisposedException
                'クライアントの受信処理中にタイムアウトした場合にこの例外が発生する
                EndCmdProc(ASO)
            End Try

        Else
            ' ３ (^^) 。。。 ぇ ぉゎりか い？
            '受信バッファを受信した文字列で更新します。
            Dim m_bytesDara As List(Of Byte) = New List(Of Byte)
            m_bytesDara.AddRange(ASO.ReceivedData.ToArray)

            ' The first zero byte marks the end of a command. For example, the bytes of
            ' "JobFile2Binary,a,b" followed by 0 give index 18.
            Dim m_end_mark As Integer = m_bytesDara.IndexOf(0)
            If m_end_mark = -1 Then
                '終端未受信のため続きのデータを待つ
                Try
                    ' No terminator has arrived even though the socket is drained, so reading
                    ' continues. The timeout timer stops a client that never sends one.
                    StartReceive(ASO)
                Catch ex As ObjectDisposedException
                    EndCmdProc(ASO)
                End Try
                Exit Sub
            End If
            ' Removes the terminator and everything after it, so any bytes sent past the first NUL
            ' in the same request are ignored.
            m_bytesDara.RemoveRange(m_end_mark, m_bytesDara.Count - m_end_mark)

            ' The decoded text is split on every comma with no quoting, so a comma inside an
            ' argument changes the field count.
            Dim m_recData As String = m_encoding.GetString(m_bytesDara.ToArray)
            'カンマ区切りでパラメータを分割
            Dim m_Para() As String = Split(m_recData, ",")
            Try
                ' Field 0 selects the command. Only JobFile2Binary is recognised, and anything
                ' else gets an "NG,Invalid command" reply.
                Select Case m_Para(0)
                    Case mc_Cmd_JF2B
                        'コマンド==Job.CsvをBin.CsvへコンバートするDLLの呼び出しと仮定

                        'パラメータの個数
                        If m_Para.Length <> 3 Then
                            ' Exactly three fields are required: the command plus the two
                            ' arguments passed to TextJobInport. "JobFile2Binary,x,y" splits into
                            ' 3 fields, while one extra comma makes 4 and is rejected.
                            m_ResText = mc_ResNG & "Invalid command"
                            EndCmdProc(ASO, m_encoding.GetBytes(m_ResText))
                            Exit Sub
                        End If

                        '指令管理互換Job->Binメモリ状態コンバート
                        'ClsTextおよびClsBinaryのバージョン情報が必要。

                        'テキストJobのオブジェクトを生成
                        Dim TextJobInp As ClsTextJobInp = New ClsTextJobInp(0, Nothing)

                        ' TextJobInport fills m_BinaryStr and m_BinaryLength through its ByRef
                        ' arguments and reports failure through its return code. Only the string
                        ' is sent back to the client.
                        Dim CnvErr As ClsTextJobInp.CnvErrCode
                        Dim m_BinaryStr As String = ""
                        Dim m_BinaryLength As Integer = 0
                        '変換
                        CnvErr = TextJobInp.TextJobInport(m_Para(1), m_Para(2), m_BinaryStr, m_BinaryLength, False)

                        ' Each code maps to a reply prefixed with "OK," or "NG,". Codes not listed
                        ' are reported as a syntax error.
                        Select Case CnvErr
                            Case ClsTextJobInp.CnvErrCode.None
                                m_ResText = mc_ResOK & m_BinaryStr
                            Case ClsTextJobInp.CnvErrCode.FileNotFound
                                m_ResText = mc_ResNG & "File not found"
                            Case ClsTextJobInp.CnvErrCode.FolderNotFound
                                m_ResText = mc_ResNG & "Folder not found"
                            Case ClsTextJobInp.CnvErrCode.InvalidCharacterCode
                                m_ResText = mc_ResNG & "Only UTF-8 is supported"
                            Case ClsTextJobInp.CnvErrCode.SynSyntaxError
                                m_ResText = mc_ResNG & "Syntax error"
                            Case Else
                                m_ResText = mc_ResNG & "Syntax error"
                        End Select

                        EndCmdProc(ASO, m_encoding.GetBytes(m_ResText))
                    Case Else
                        '無効なコマンド文字列
                        m_ResText = mc_ResNG & "Invalid command"
                        EndCmdProc(ASO, m_encoding.GetBytes(m_ResText))
                End Select
            Catch ex As Exception
                '例外発生
                m_ResText = mc_ResNG & ex.Message
                ' Any exception during parsing or conversion becomes an "NG," reply carrying the
                ' exception message. The client still gets an answer and the server still
                ' restarts.
                EndCmdProc(ASO, m_encoding.GetBytes(m_ResText))
            End Try

        End If
    End Sub

    ''' <summary>
    ''' 通信終了
    ''' </summary>
    ''' <param name="ASO">[IN] 通信管理クラス</param>
    ''' <param name="SendByte">[IN] 送信バイト列</param>
    ''' <remarks>通信後サーバを再起動する。</remarks>
    Private Sub EndCmdProc(ASO As AsyncStateObject, Optional SendByte As Byte() = Nothing)

        ' Replies are NUL-terminated like requests. ReDim Preserve grows the array by one element
        ' and the new last byte is set to 0, so "OK," becomes 4 bytes.
        If SendByte IsNot Nothing Then
            'データ送信
            ReDim Preserve SendByte(SendByte.Length)
            SendByte(SendByte.Length - 1) = 0

            Try
                ' Send blocks on this callback thread. A socket already disposed by the timeout or
                ' closed by the client is ignored, so the stop and restart below still run.
                ASO.ReceiveSocket.Send(SendByte)
            Catch ex As ObjectDisposedException
                '[SendString]→[Response]で遅延レスポンス生成中にタイムアウト発生すると
                '受信ソケットはDisposeされるのでそちらに送信すると例外
                '階層の上で：IOExceptionになっていたので必要部分のみをCatch
            Catch ex As SocketException
                'クライアントが切断済みの場合は送信しない
            End Try
        End If
        'サーバ停止
        StopServer(ASO)

        'サーバ起動
        StartAccept(ASO)

    End Sub

    ''' <summary>
    ''' サーバ停止
    ''' </summary>
    ''' <param name="ASO">[IN] 通信管理クラス</param>
    Private Sub StopServer(ASO As AsyncStateObject)

        'タイムアウトタイマを停止
        ReceiveTimerCtrl(False)

        'ソケットを閉じる
        '(閉じると待受コールバックが呼ばれるので、止めたと分かるよう先に Nothing にする)
        Dim Reception As Socket = ASO.ReceptionSocket
        ' Cleared before Close, so the accept callback that Close triggers sees Nothing and exits
        ' without restarting.
        ASO.ReceptionSocket = Nothing
        Reception.Close()

        If ASO.ReceiveSocket IsNot Nothing Then
            ' Closing the client socket completes any pending receive. That callback then exits
            ' either on the Nothing check or on the disposed-socket exception.
            ASO.ReceiveSocket.Close()
            ASO.ReceiveSocket = Nothing
        End If

        ' Empties any partly received request so the next connection starts with an empty
        ' accumulator, while the stream itself is reused.
        ASO.ReceivedData.SetLength(0)

    End Sub

    ''' <summary>
    ''' 受信タイムアウト
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>サーバを再起動する。</remarks>
    Private Sub ReceiveTimeoutTimer_Tick(sender As Object, e As EventArgs) Handles ReceiveTimeoutTimer.Tick

        'サーバ停止
        StopServer(m_AsyncStateObject)

        'サーバ起動
        StartAccept(m_AsyncStateObject)

    End Sub

End Class
