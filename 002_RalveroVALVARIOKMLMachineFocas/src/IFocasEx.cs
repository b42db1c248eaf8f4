using System.Collections.Generic;

namespace Ralvero.VALVARIO.KML.Machine.Focas
{
    /// <summary>
    /// FOCAS による CNC 接続: 操作履歴の読み取りと軸負荷のサンプリング
    /// </summary>
    public interface IFocasEx
    {
        bool IsConnected { get; }

        bool Connect();

        void Disconnect();

        /// <summary>Operation history records added since the last call (all of them on the first).</summary>
        List<FocasEx.HistoryRecordItem> ReadNewHistory();

        bool StartSampling(int intervalMs, params short[] axes);

        FocasEx.ReadResult ReadSampling();

        bool EndSampling();
    }

    /// <summary>
    /// A simulated operation history that answers the history calls of Focas1 (FocasEx in debug mode).
    /// </summary>
    internal interface IHistoryDebugContext
    {
        /// <summary>Adds the next batch of simulated records; call once before each read.</summary>
        void Next();

        short cnc_rdophisno(ushort FlibHndl, out ushort hisno);

        short cnc_rdophistry(ushort FlibHndl, ushort s_no, ushort e_no, ushort length, ref Focas1.ODBHIS odbhis);

        short cnc_rdophistry4(ushort FlibHndl, ushort s_no, ref ushort e_no, ref ushort length, ref List<Focas1.ODBOPHIS4> odbhis4);

        string GetHistoryDataSummary();
    }
}
