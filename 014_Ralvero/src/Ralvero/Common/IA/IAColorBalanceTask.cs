/*
 * Scales the blue, green and red channels of a source image by separate factors. ActionInner
 * fetches the image named by SrcImgKey and splits it into three single-channel planes. It
 * multiplies each plane in place by its factor and merges them into a new image with the source's
 * size, depth and channel count. That new image is stored as the task's unnamed output. The
 * temporary planes are registered with the DisposableManager, while the merged output is not
 * registered and passes to taskResult.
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
    #region IAColorBalanceTaskConfig
    [TypeConverter(typeof(CommentPropertyConverter))]
    public class IAColorBalanceTaskConfig : IATaskConfigBase {
        public string SrcImgKey { get; set; }
        /// <summary>
        /// Per-channel multipliers. The default of 1 leaves a channel unchanged.
        /// </summary>
        public IADoubleTag KR { get; set; }
        public IADoubleTag KG { get; set; }
        public IADoubleTag KB { get; set; }

        //--------------------------------------------------------一般
        protected override bool ReadInner(IniBase ini) {
            if (!base.ReadInner(ini)) {
                return false;
            }

            SrcImgKey = ini.GetValue("SrcImgKey", "");
            KR = ini.GetValue("KR", new IADoubleTag(1d));
            KG = ini.GetValue("KG", new IADoubleTag(1d));
            KB = ini.GetValue("KB", new IADoubleTag(1d));
            return true;
        }

        protected override bool WriteInner(IniBase ini, bool all) {
            if (!base.WriteInner(ini, all)) {
                return false;
            }

            ini.SetValue("SrcImgKey", SrcImgKey);
            ini.SetValue("KR", KR);
            ini.SetValue("KG", KG);
            ini.SetValue("KB", KB);

            return true;
        }

        public override void Validate() {
        }

        public override IATaskBase CreateTask() {
            return new IAColorBalanceTask();
        }

        /// <summary>
        /// Combines the base keys, the source image's task keys, and the keys of any factor tag
        /// that refers to another task instead of holding a literal.
        /// </summary>
        public override List<string> UsedTaskKeys {
            get {
                var keys = base.UsedTaskKeys;
                keys.AddRange(UsedImageTaskKeys);
                if(KR.Key.Any()) {
                    keys.AddRange(KR.TaskKeys);
                }
                if(KG.Key.Any()) {
                    keys.AddRange(KG.TaskKeys);
                }
                if(KB.Key.Any()) {
                    keys.AddRange(KB.TaskKeys);
                }

                return keys;
            }
        }

        /// <summary>
        /// Derived from SrcImgKey through IAResult.KeyToTaskKeys. IAConfig.WriteDotFile draws these
        /// dependencies as black edges.
        /// </summary>
        public override List<string> UsedImageTaskKeys {
            get {
                var keys = base.UsedImageTaskKeys;
                keys.AddRange(IAResult.KeyToTaskKeys(SrcImgKey));

                return keys;
            }
        }

        //--------------------------------------------------------表示
        [Browsable(false)]
        public override string Name {
            get { return ResStr(1); }
        }

        static string ResStr(int no) {
            return Program.ResStr.Get("IAColorBalanceTask", no);
        }

        public override IATaskCategory Category {
            get {
                return IATaskCategory.ImageProcess;
            }
        }
    }
    #endregion

    public class IAColorBalanceTask : IATaskBase {

        //--------------------------------------------------------実行
        protected override void ActionInner(IATaskConfigBase configBase, IATaskResult taskResult) {
            Ralvero.Common.Data.Skin.Dispose(delegate(DisposableManager dis) {
                var config = configBase as IAColorBalanceTaskConfig;

                var image = GetImage(config.SrcImgKey);

                var src = image;

                //--------------------------------------------------------係数設定
                var kr = GetObject(config.KR);
                var kg = GetObject(config.KG);
                var kb = GetObject(config.KB);

                // An all-zero plane used only as the added term of MulAddS, so each channel is
                // scaled with nothing added.
                var zero = dis.Add(Cv.CreateImage(src.Size, src.Depth, 1));

                //--------------------------------------------------------b g r を取得
                zero.Zero();
                var r = dis.Add(Cv.CreateImage(src.Size, src.Depth, 1));
                var g = dis.Add(Cv.CreateImage(src.Size, src.Depth, 1));
                var b = dis.Add(Cv.CreateImage(src.Size, src.Depth, 1));
                // Split writes the channels in B, G, R order, which is why b is passed first. A
                // three-channel source fills all three planes.
                Cv.Split(src, b, g, r, null);

                //--------------------------------------------------------変換
                r.MulAddS(kr, zero, r);
                g.MulAddS(kg, zero, g);
                b.MulAddS(kb, zero, b);

                //--------------------------------------------------------b g r から変更済み画像作成
                var b_ex = Cv.CreateImage(src.Size, src.Depth, src.ElemChannels);
                b_ex.Merge(b, g, r, null);

                //--------------------------------------------------------結果格納
                taskResult.Images.Add("", b_ex);
            });
        }
    }
}
