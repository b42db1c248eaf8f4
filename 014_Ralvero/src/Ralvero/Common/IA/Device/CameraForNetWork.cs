/*
 * Connects to a network camera named by a URL and reads frames from it with OpenCvSharp's
 * CvCapture. Init releases any earlier capture and checks that the URL parses and that its host
 * and port accept a TCP connection. It then opens the capture on a background thread, allowing 10
 * seconds. CaptureInner reads one frame, or builds one from a generated bitmap in debug mode, and
 * passes it to SetImage; Term disposes the shared Camera.
 */
using System;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Threading;
using Ralvero.Common.Data;
using Ralvero.Common.Device;
using OpenCvSharp;

namespace Ralvero.Common.IA.Device
{
    public class CameraForNetwork : CameraBase
    {
        #region プロパティ
        /// <summary>
        /// Url
        /// </summary>
        public string Url { get; set; } = "";

        private CvCapture Camera { get; set; }
        #endregion プロパティ

        #region 公開関数
        #region CameraBase継承
        /// <summary>
        /// 接続
        /// </summary>
        /// <returns></returns>
        public override bool Init() => Skin.ExceptionResult(() =>
        {
            Log.Add(Current.Method);
            // Releasing first means a repeated Init never leaves an old capture open.
            Term();
            if (IsDebug)
            {
                return;
            }

            BoolMixIn.IfFalseThenException(Uri.TryCreate(Url, UriKind.Absolute, out Uri uri), "カメラURLの形式が不正です。");
            string host = uri.Host;
            int port = uri.Port;
            if (port <= 0)
            {
                port = uri.Scheme.ToLower().Switch()
                    .Case<int>("rtsp", 554)
                    .Case("http", 80)
                    .Case("https", 443)
                    .Case("rtmp", 1935)
                    .Default(80);
            }
            // This TCP probe fails quickly on an unreachable host, before the slower capture open.
            using var client = new TcpClientEx();
            BoolMixIn.IfFalseThenException(client.Connect(host, port), "カメラに接続できませんでした。");
            client.Close();

            // The capture is opened on its own thread so a stalled open cannot block Init past the
            // timeout below.
            var tnWait = new Thread(() => Skin.ExceptionLog(() => Camera = CvCapture.FromFile(Url)))
            {
                IsBackground = true
            };
            tnWait.Start();
            if (!tnWait.Join(10.Sec()))
            {
                Skin.ExceptionIgnore(() => tnWait.Abort());
                Err.Common.ThrowException("カメラ接続タイムアウト。");
            }
            // Camera stays null if FromFile threw, since that error is only logged.
            if (Camera is null)
            {
                Err.Common.ThrowException("カメラキャプチャが作成できませんでした。");
            }
        });

        /// <summary>
        /// 終了処理
        /// </summary>
        public override bool Term()
        {
            Camera?.Dispose();
            Camera = null;
            return true;
        }

        /// <summary>
        /// 画像取得
        /// </summary>
        /// <returns></returns>
        protected override bool CaptureInner() => Skin.ExceptionResult(() =>
        {
            IplImage iplImage;
            if (IsDebug)
            {
                // シミュレーションの場合は、自動生成画像から画像を作成
                using (var bmp = CreateDebugBmp())
                {
                    iplImage = bmp.ToIplImageNative();
                }
            }
            else
            {
                // 通常処理
                iplImage = Camera.QueryFrame().IfNullThenException("カメラ画像を取得出来ませんでした。");
            }
            SetImage(iplImage);
        });
        #endregion CameraBase継承
        #endregion 公開関数
    }
}
