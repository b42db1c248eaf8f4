/*
 * Holds one snapshot of the controller's alarm, world and user current positions and task state.
 * Robot replaces the whole object on each valid refresh and swaps in a new empty instance on
 * disconnect.
 */
using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.KMLL.FanucRobot
{
    /// <summary>
    /// ロボットのデータ保持クラス。
    /// </summary>
    public class RobotData
    {
        /// <summary>
        /// いずれかのデータが空だとfalse
        /// </summary>
        public bool Valid
        {
            get
            {
                // True only when all four parts are valid; Robot.RefreshLastData rejects any
                // snapshot for which this is false.
                return Alarm.Valid && CurPosW.Valid && CurPosU.Valid && Task.Valid;
            }
        }

        /// <summary>
        /// アラームを持っているか
        /// </summary>
        public bool HasAlarm
        {
            get
            {
                // An invalid alarm reading and alarm number 0 both count as no alarm.
                if (Alarm.Valid.Not()) return false;
                if (Alarm.AlarmNumber == 0) return false;
                return true;
            }
        }

        public AlarmValue.Result Alarm { get; } = new AlarmValue.Result();
        public CurPosValue.Result CurPosW { get; } = new CurPosValue.Result();
        public CurPosValue.Result CurPosU { get; } = new CurPosValue.Result();
        public TaskValue.Result Task { get; } = new TaskValue.Result();

        public RobotData()
        {
        }

        /// <summary>
        /// Builds a snapshot from separately read parts; the parameterless constructor starts with
        /// fresh empty results instead.
        /// </summary>
        public RobotData(AlarmValue.Result alarm, CurPosValue.Result curPosW, CurPosValue.Result curPosU, TaskValue.Result task)
        {
            Alarm = alarm;
            CurPosW = curPosW;
            CurPosU = curPosU;
            Task = task;
        }
    }
}
