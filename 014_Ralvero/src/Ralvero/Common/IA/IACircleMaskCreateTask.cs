/*
 * Builds a one-channel 8-bit mask image by running a small nested task sequence. The sequence has
 * a Create step, an optional filled outer circle, an optional filled inner circle and an optional
 * Not step. Each step reads the previous step's image through final_key. The config class persists
 * the size, centre, radii and Invert flag, and reports the tasks its tag values depend on.
 * ActionInner checks the nested sequence, runs it, copies its last image into the task result, and
 * always releases the nested results afterwards.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Ralvero.Common.Data;
using OpenCvSharp;
using Ralvero.Common.UI;
using System.ComponentModel;
using System.Drawing;

namespace Ralvero.Common.IA {
    #region IACircleMaskCreateTaskConfig
    /// <summary>
    /// Settings for the mask. Width and Height set the canvas, and X and Y are the centre shared by
    /// both circles. A radius below 1 means that circle is not drawn.
    /// </summary>
    [TypeConverter(typeof(CommentPropertyConverter))]
    public class IACircleMaskCreateTaskConfig : IATaskConfigBase {
        public IAIntTag Width { get; set; } 
        public IAIntTag Height { get; set; }
        public IAIntTag X { get; set; }
        public IAIntTag Y { get; set; }
        public IAIntTag InnerRadius { get; set; }
        public IAIntTag OuterRadius { get; set; }
        /// <summary>
        /// When true, a Not step is appended, so white and black swap in the finished mask.
        /// </summary>
        public bool Invert { get; set; }

        //--------------------------------------------------------一般
        protected override bool ReadInner(IniBase ini) {
            if (!base.ReadInner(ini)) {
                return false;
            }

            Width = ini.GetValue("Width", new IAIntTag(640));
            Height = ini.GetValue("Height", new IAIntTag(480));
            X = ini.GetValue("X", new IAIntTag(0));
            Y = ini.GetValue("Y", new IAIntTag(0));
            // With both radii left at -1, no circle is drawn and the background is white, so the
            // default mask is entirely white.
            InnerRadius = ini.GetValue("InnerRadius", new IAIntTag(-1));
            OuterRadius = ini.GetValue("OuterRadius", new IAIntTag(-1));
            Invert = ini.GetValue("Invert", false);
            return true;
        }

        protected override bool WriteInner(IniBase ini, bool all) {
            if (!base.WriteInner(ini, all)) {
                return false;
            }

            ini.SetValue("Width", Width);
            ini.SetValue("Height", Height);
            ini.SetValue("X", X);
            ini.SetValue("Y", Y);
            ini.SetValue("InnerRadius", InnerRadius);
            ini.SetValue("OuterRadius", OuterRadius);
            ini.SetValue("Invert", Invert);

            return true;
        }

        public override void Validate() {
        }

        public override IATaskBase CreateTask() {
            return new IACircleMaskCreateTask();
        }

        /// <summary>
        /// A tag's TaskKeys are added only when its Key is non-empty, meaning the value comes from
        /// another task's output instead of a literal. IAConfig.Check uses this list to confirm
        /// those tasks exist.
        /// </summary>
        public override List<string> UsedTaskKeys {
            get {
                var keys = base.UsedTaskKeys;
                if(Width.Key.Any()) {
                    keys.AddRange(Width.TaskKeys);
                }
                if(Height.Key.Any()) {
                    keys.AddRange(Height.TaskKeys);
                }
                if(X.Key.Any()) {
                    keys.AddRange(X.TaskKeys);
                }
                if(Y.Key.Any()) {
                    keys.AddRange(Y.TaskKeys);
                }
                if(InnerRadius.Key.Any()) {
                    keys.AddRange(InnerRadius.TaskKeys);
                }
                if(OuterRadius.Key.Any()) {
                    keys.AddRange(OuterRadius.TaskKeys);
                }

                return keys;
            }
        }

        //--------------------------------------------------------表示
        [Browsable(false)]
        public override string Name {
            get { return ResStr(1); }
        }

        static string ResStr(int no) {
            return Program.ResStr.Get("IACircleMaskCreateTask", no);
        }

        public override IATaskCategory Category {
            get {
                return IATaskCategory.ImageCreate;
            }
        }
    }
    #endregion

    public class IACircleMaskCreateTask : IATaskBase {

        //--------------------------------------------------------実行
        protected override void ActionInner(IATaskConfigBase configBase, IATaskResult taskResult) {
            // Steps run in the order they are added to ias.Config.Tasks. final_key always names
            // the newest step, so each optional step chains onto whatever came before it.
            var config = configBase as IACircleMaskCreateTaskConfig;

            //--------------------------------------------------------config.
            var ias = new IASeq();
            try {
                // GetObject turns each tag into its value, whether the tag holds a literal or
                // refers to an earlier task's result.
                var width = GetObject(config.Width);
                var height = GetObject(config.Height);
                var x = GetObject(config.X);
                var y = GetObject(config.Y);
                var innerRadius = GetObject(config.InnerRadius);
                var outerRadius = GetObject(config.OuterRadius);

                //--------------------------------------------------------config Create
                var create_config = new IACreateTaskConfig();
                create_config.Key = "Create"; //キーが分からないので適当に
                create_config.Width = width;
                create_config.Height = height;
                create_config.Depth = BitDepth.U8;
                create_config.ChCount = 1;
                // With OuterRadius 0 or more the canvas starts black so a white disk can be added;
                // below 0 it starts white. For example, OuterRadius 0 gives an all-black canvas,
                // because the disk below is drawn only from radius 1.
                create_config.Color = outerRadius >= 0 ? Color.Black : Color.White; //円の外を黒に
                ias.Config.Tasks.Add(create_config);

                var final_key = create_config.Key;

                //--------------------------------------------------------config Cicle
                if(outerRadius >= 1) {
                    // A filled white disk on the black background. When an inner circle follows,
                    // this disk becomes its input.
                    var circle_config = new IACircleDrawTaskConfig();
                    circle_config.Key = "OuterCircle";
                    circle_config.SrcImgKey = final_key;
                    circle_config.X = x;
                    circle_config.Y = y;
                    circle_config.Radius = outerRadius;
                    circle_config.Color = Color.White; //白い円
                    circle_config.LineWidth = -1; //塗りつぶし
                    ias.Config.Tasks.Add(circle_config);

                    final_key = circle_config.Key;
                }

                // Example: OuterRadius 100 and InnerRadius 40 at (320,240) leave a white ring
                // between radius 40 and 100 on black. InnerRadius alone, on the default white
                // background, cuts a black hole.
                if (innerRadius >= 1) {
                    var circle_config = new IACircleDrawTaskConfig();
                    circle_config.Key = "InnerCircle";
                    circle_config.SrcImgKey = final_key;
                    circle_config.X = x;
                    circle_config.Y = y;
                    circle_config.Radius = innerRadius;
                    circle_config.Color = Color.Black; //黒い円
                    circle_config.LineWidth = -1; //塗りつぶし
                    ias.Config.Tasks.Add(circle_config);

                    final_key = circle_config.Key;
                }

                //--------------------------------------------------------config Not
                if (config.Invert) {
                    // Swaps black and white. In the ring example, the ring becomes black and
                    // everything else white.
                    var not_config = new IANotTaskConfig();
                    not_config.Key = "Not";
                    not_config.SrcImgKey = final_key;
                    ias.Config.Tasks.Add(not_config);

                    final_key = not_config.Key;
                }

                //--------------------------------------------------------チェック
                string errMsg;
                // Rejects duplicate keys, and references to keys that are missing, within the
                // nested sequence before it runs.
                if (!ias.Config.Check(out errMsg, ias.Result)) {
                    throw new Exception(errMsg);
                }

                //--------------------------------------------------------実行
                ias.Action();

                //--------------------------------------------------------結果格納
                taskResult.Images.Add("", ias.Result.GetImage(final_key).Clone()); //IASeqのにResultを破棄するので、コピー

                //--------------------------------------------------------
                IAResult.FailedKeys.AddRange(ias.Result.FailedKeys);
            }
            finally {
                // Runs whether the steps succeed or Check or Action throws, releasing every image
                // the nested steps produced.
                ias.Result.Dispose();
            }
        }
    }
}
