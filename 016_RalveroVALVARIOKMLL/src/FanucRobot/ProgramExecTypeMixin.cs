/*
 * Converts the controller's numeric task state into ProgramExecType and tells whether a program
 * counts as running.
 */
using System;
using Ralvero.Common;
using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.KMLL.FanucRobot
{
    public static class ProgramExecTypeMixin
    {
        /// <summary>
        /// 0:End 1:Hold 2:Active
        /// </summary>
        /// <param name="num"></param>
        /// <returns></returns>
        public static ProgramExecType FromStateNum(short num)
        {
            // 0, 1 and 2 map to ExecEnd, Pause and Executing; any other number throws
            // ArgumentOutOfRangeException.
            switch (num)
            {
                case 0:
                    return ProgramExecType.ExecEnd;
                case 1:
                    return ProgramExecType.Pause;
                case 2:
                    return ProgramExecType.Executing;
                default:
                    throw new ArgumentOutOfRangeException("num", num, null);
            }
        }
        /// <summary>
        /// A paused program still counts as running, so both Executing and Pause give true.
        /// </summary>
        public static bool IsPrgExec(this ProgramExecType type)
        {
            return type.EqualsAny(ProgramExecType.Executing, ProgramExecType.Pause);
        }
    }
}
