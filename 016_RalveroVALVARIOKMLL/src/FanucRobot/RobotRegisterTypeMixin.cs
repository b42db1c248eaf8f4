/*
 * Gives register types display names from the resource section named after RobotPartsNoConfig.
 */
using System;
using System.Collections.Generic;
using Ralvero.Common.Data;

#nullable enable

namespace Ralvero.VALVARIO.KMLL.FanucRobot
{
    public static class RobotRegisterTypeMixin
    {
        public static List<RobotRegisterType> GetAll() =>
            EnumMixIn.GetAll<RobotRegisterType>();

        /// <summary>
        /// Number maps to resource 1 and String to resource 2; any other enum value throws
        /// ArgumentOutOfRangeException.
        /// </summary>
        public static String Name(this RobotRegisterType type)
            => type switch
            {
                RobotRegisterType.Number => ResStr(1),
                RobotRegisterType.String => ResStr(2),
                _ => throw new ArgumentOutOfRangeException(nameof(type), type, null),
            };

        private static String ResStr(int no) => Program.ResStr.Get(nameof(RobotPartsNoConfig), no);
    }
}
