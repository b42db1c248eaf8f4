/*
 * Declares only events, with no methods or state, so all interaction runs through handlers that
 * callers attach and an implementer raises.
 */
using System;
using GalleVio.Callbacks;

namespace Ralvero.Valvario.TORDAVEX.Plugin
{
    public interface IWebCallback
    {
        /// <summary>
        /// Events declared with plain EventHandler pass handlers only the sender and EventArgs,
        /// with no extra data.
        /// </summary>
        event EventHandler ProductionVolumeChanged;
        event EventHandler ToolLifeTimeResetRequested;
        event EventHandler ResultCollectionInfoChanged;
        event EventHandler SetOpcServerConfig;
        /// <summary>
        /// Generic events give each handler a payload type from GalleVio.Callbacks.
        /// </summary>
        event EventHandler<ChipFragAutoTuneStartCallbackNotifyInfo> StartChipFragAutoTune;
        event EventHandler RemoteDesktopRequested;
        event EventHandler RemoteConfigChanged;
        event EventHandler<RemoteSwitchPressCallbackNotifyInfo> RemoteSwitchPress;
        event EventHandler<RemoteCameraCaptureCallbackNotifyInfo> RemoteCameraCapture;
        event EventHandler<RemoteCameraCompleteCallbackNotifyInfo> RemoteCameraComplete;
        event EventHandler<ConsumableResetCallbackNotifyInfo> ConsumableReset;
        event EventHandler<TransferRobotControlNotifyInfo> TransferRobotControl;
        event EventHandler<TransferRobotUpdateInfo> TransferRobotUpdate;
    }
}
