/*
 * Wraps one task-status entry in a RobotDevice's data table. Init must run after the device has a
 * DataTable, and it registers the entry there. After the device refreshes the table, GetValue
 * copies the task's program name, line, state and parent program into a Result. In debug mode it
 * fills fixed values instead, overridden by the device's DebugKeys.
 */
using FRRJIf;
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.NcLib;
using System;
using System.Collections.Generic;
using System.Linq;
using static Ralvero.Common.Data.Current;

namespace Ralvero.VALVARIO.KMLL.FanucRobot
{
    public class TaskValue
    {
        private RobotDevice Dev { get; set; }
        public String Name { get; private set; } = "";

        private DataTask? Obj { get; set; }
        public bool Valid => Obj?.Valid ?? false;

        /// <summary>
        /// Dereferences dev.DataTable, so it can only be called once ConnectOrReconnect has created
        /// the table.
        /// </summary>
        public static TaskValue Init(RobotDevice dev, String name,
                                FRRJIf.FRIF_DATA_TYPE type, Int32 taskNo)
        {
            var ret = new TaskValue();
            ret.Dev = dev;
            ret.Name = name;
            ret.Obj = dev.DataTable.AddTask(type, taskNo);

            Program.AddDetailLog(Current.TypeAndMethodName
                                 , $"<{name}> : type={type}, taskNo={taskNo}");
            return ret;
        }
        /// <summary>
        /// The task fields are plain fields rather than properties because GetValue passes them by
        /// ref, which C# allows for fields but not for properties.
        /// </summary>
        public record Result
        {
            public string Name { get; set; } = "";
            public bool Valid { get; set; } = false;
            public int TaskNo;
            public String ProgName = "";
            public Int16 Line;
            public Int16 State;
            public String ParentProg = "";

            /// <summary>
            /// An invalid result logs a single notice instead of its default field values.
            /// </summary>
            public String ToLogString()
            {
                if (Valid.Not()) { return $"<{Name}:Result> data is invalid."; }

                var ret = new List<String>();
                ret.Add($"TASK={TaskNo}");
                ret.Add($"ProgName={ProgName.AddWQuote()}");
                ret.Add($"Line={Line}");
                ret.Add($"ParentProg={ParentProg.AddWQuote()}");
                ret.Add($"State={State}");

                return $"<{Name}:Result> {ret.JoinStr(" ")}";
            }
        }

        public Result GetValue()
        {
            // Created before the guarded block with this Name; whenever the block stops early,
            // Valid keeps its false default.
            var ret = new Result { Name = this.Name };
            Skin.ExceptionResult($"<{Name}> GetValue", () =>
            {
                if (this.Valid.Not()) { Program.ThrowException($"<{Name}> is invalid."); }

                ret.TaskNo = Obj.Index();
                if (Dev.IsDebug)
                {
                    ret.ProgName = "DEBUGPRG1";
                    ret.Line = 1;
                    ret.State = 0;
                    ret.ParentProg = "ParentDEBUG1";
                    foreach (var (key, value) in Dev.DebugKeys)
                    {
                        switch (key)
                        {
                            case "ProgName":
                                ret.ProgName = value; break;
                            case "Line":
                                ret.Line = value.ToShort(); break;
                            case "State":
                                ret.State = value.ToShort(); break;
                            case "ParentProg":
                                ret.ParentProg = value; break;
                        }
                    }
                    ret.Valid = true;
                }
                else
                {
                    // Valid mirrors the library call's success; the ref fields receive the task
                    // data, with text decoded using the device encoding.
                    ret.Valid = Obj.GetValue(ref ret.ProgName, ref ret.Line, ref ret.State, ref ret.ParentProg, Dev.Encode);
                }
            }
            );
            return ret;
        }
    }
}
