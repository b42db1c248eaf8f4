/*
 * Gives robot version types display names from the RobotVersionType resource section, and the
 * number RobotDevice passes when it creates its CurPosU1 position entry.
 */
using System;
using System.Collections.Generic;
using Ralvero.Common.Data;

#nullable enable

namespace Ralvero.VALVARIO.KMLL.FanucRobot
{
    public static class RobotVersionTypeMixIn
    {
        public static String Name(this RobotVersionType type)
            => type switch
            {
                RobotVersionType.Earlier7DA4 => ResStr(1),
                RobotVersionType.Equals7DA4 => ResStr(2),
                RobotVersionType.Later7DA4 => ResStr(3),
                _ => throw new ArgumentOutOfRangeException(nameof(type), type, null),
            };

        /// <summary>
        /// Earlier7DA4 gives 15, Equals7DA4 gives 63 and Later7DA4 gives -1. Undefined values
        /// throw, and that throw happens inside ConnectOrReconnect's guarded setup.
        /// </summary>
        public static Int32 GetUFNo(this RobotVersionType type)
            => type switch
            {
                RobotVersionType.Earlier7DA4 => 15,
                RobotVersionType.Equals7DA4 => 63,
                RobotVersionType.Later7DA4 => -1,
                _ => throw new ArgumentOutOfRangeException(nameof(type), type, null),
            };

        public static List<RobotVersionType> GetAll() =>
            EnumMixIn.GetAll<RobotVersionType>();

        private static String ResStr(int no) => Program.ResStr.Get(nameof(RobotVersionType), no);
    }
}
