/*
 * Configures a drawing-category task that draws a stored contour onto an image. It holds which
 * contour to draw, a pixel offset, a draw level, and the colour, line width and line type. It
 * persists these through the ini read and write overrides. It creates an IAContourDrawTask to do
 * the drawing, and reports the tasks it depends on so IAConfig can check and graph them.
 */
using System.Collections.Generic;
using System.Linq;
using Ralvero.Common.Data;
using OpenCvSharp;
using Ralvero.Common.UI;
using System.ComponentModel;
using System.Drawing;

namespace Ralvero.Common.IA {
    #region IAContourDrawTaskConfig
    [TypeConverter(typeof(CommentPropertyConverter))]
    public class IAContourDrawTaskConfig : IADrawTaskConfigBase {
        /// <summary>
        /// Result key of the contour to draw. Its task keys are derived through
        /// IAResult.KeyToTaskKeys.
        /// </summary>
        public string ContourKey { get; set; }

        public IAIntTag OffsetX { get; set; }
        public IAIntTag OffsetY { get; set; }
        public int DrawLevel { get; set; }
        public IAColorTag Color { get; set; }
        public int LineWidth { get; set; } //負で塗りつぶし
        public LineType LineType { get; set; }

        //--------------------------------------------------------一般
        protected override bool ReadInner(IniBase ini) {
            if (!base.ReadInner(ini)) {
                return false;
            }

            ContourKey = ini.GetValue("ContourKey", "");
            OffsetX = ini.GetValue("OffsetX", new IAIntTag(0));
            OffsetY = ini.GetValue("OffsetY", new IAIntTag(0));
            DrawLevel = ini.GetValue("DrawLevel", 0);
            Color = ini.GetValue("Color", new IAColorTag(0));
            // The default of -1 fills the contour, following the sign rule noted on LineWidth.
            LineWidth = ini.GetValue("LineWidth", -1);
            LineType = ini.GetValue("LineType", LineType.Link4); //4:4連結

            return true;
        }

        protected override bool WriteInner(IniBase ini, bool all) {
            if (!base.WriteInner(ini, all)) {
                return false;
            }


            ini.SetValue("ContourKey", ContourKey);
            ini.SetValue("OffsetX", OffsetX);
            ini.SetValue("OffsetY", OffsetY);
            ini.SetValue("DrawLevel", DrawLevel);
            ini.SetValue("Color", Color);
            ini.SetValue("LineWidth", LineWidth); 
            ini.SetValue("LineType", LineType);

            return true;
        }

        public override void Validate() {
        }

        public override IATaskBase CreateTask() {
            return new IAContourDrawTask();
        }

        /// <summary>
        /// Includes the image keys from the base, the contour's task keys, and the task keys of
        /// OffsetX, OffsetY and Color when those tags refer to another task. DrawLevel, LineWidth
        /// and LineType are plain values and add no keys.
        /// </summary>
        public override List<string> UsedTaskKeys {
            get {
                var keys = base.UsedTaskKeys;
                keys.AddRange(UsedImageTaskKeys);
                keys.AddRange(IAResult.KeyToTaskKeys(ContourKey));
                if (OffsetX.Key.Any()) {
                    keys.AddRange(OffsetX.TaskKeys);
                }
                if (OffsetY.Key.Any()) {
                    keys.AddRange(OffsetY.TaskKeys);
                }
                if (Color.Key.Any()) {
                    keys.AddRange(Color.TaskKeys);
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
            return Program.ResStr.Get("IAContourDrawTask", no);
        }

        public override IATaskCategory Category {
            get {
                return IATaskCategory.ImageDraw;
            }
        }
    }
    #endregion
}
