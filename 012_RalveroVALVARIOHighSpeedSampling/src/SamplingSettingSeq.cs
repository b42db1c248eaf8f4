/*
 * Builds the axis choices and validates the item being edited for the sampling settings screen,
 * reading both from the shared EditSeq given at construction. GetSelectableAxes turns the machine
 * info into a list that starts with a dummy entry, then one entry per main axis, then each enabled
 * sub axis in X, Y, Z, A, B, C order. Validate checks the current edit item and collects localized
 * messages, which ResStr looks up under this class's name.
 */
using Ralvero.Common.Data;
using GalleVio.SqlServerModel;
using System.Collections.Generic;
using System.Linq;

using static Ralvero.VALVARIO.HighSpeedSamplingPlugin.ViewerPlugin;

namespace Ralvero.VALVARIO.HighSpeedSamplingPlugin
{
    /// <summary>
    /// 追加設定画面の制御シーケンスを管理する。
    /// </summary>
    internal class SamplingSettingSeq
    {
        private readonly Edit.EditSeq _editSeq;
        public SamplingSettingSeq(Edit.EditSeq editSeq)
        {
            _editSeq = editSeq;
        }

        public SelectableAxis ToSelectableAxis(AxisDetail det)
        {
            return new(det.Axis, det.MainAxisNo, det.DisplayAxisName);
        }

        /// <summary>
        /// 設定中の機械で選択可能な軸をすべて取得する。
        /// </summary>
        public List<SelectableAxis> GetSelectableAxes()
        {
            var mcInfo = _editSeq.EditItemMcInfo;
            var ret = new List<SelectableAxis>();

            // ダミー軸を追加。
            ret.Add(ToSelectableAxis(new AxisDetail { Axis = AxisType.Dummy }));

            // 主軸数で回る
            foreach (var i in Common.Data.IntMixIn.Times(mcInfo.MainAxisCount))
            {
                // MainAxisNo is the loop value plus one, so each main axis entry gets its own
                // number while sub axis and dummy entries keep the default.
                ret.Add(ToSelectableAxis(new AxisDetail { Axis = AxisType.MainAxis, MainAxisNo = i + 1 }));
            }

            // 副軸存在判定を入れた一覧
            if (mcInfo.AxisXEnabled) ret.Add(ToSelectableAxis(new AxisDetail { Axis = AxisType.SubAxisX }));
            if (mcInfo.AxisYEnabled) ret.Add(ToSelectableAxis(new AxisDetail { Axis = AxisType.SubAxisY }));
            if (mcInfo.AxisZEnabled) ret.Add(ToSelectableAxis(new AxisDetail { Axis = AxisType.SubAxisZ }));
            if (mcInfo.AxisAEnabled) ret.Add(ToSelectableAxis(new AxisDetail { Axis = AxisType.SubAxisA }));
            if (mcInfo.AxisBEnabled) ret.Add(ToSelectableAxis(new AxisDetail { Axis = AxisType.SubAxisB }));
            if (mcInfo.AxisCEnabled) ret.Add(ToSelectableAxis(new AxisDetail { Axis = AxisType.SubAxisC }));

            return ret;
        }

        public bool IsSupportAbnormalLoadDetOption()
        {
            return _editSeq.EditItemMcInfo.AbnormalLoadDetOption;
        }

        public (bool anyInvalid, List<string> invalidReasons) Validate()
        {
            var item = _editSeq.EditItem;
            var invalidReasons = new List<string>();

            // All returns true on an empty AxisDetails, so an item with no axis details gets this
            // message as well as one whose every axis fails the check for the chosen device.
            if (item.AxisDetails.All(x => x.CheckValid(item.MeasDevice).Not()))
            {
                // Only the message differs by device: DiPoint gets the first text and every other
                // device the second.
                if (item.MeasDevice == HighSamplingMeasDevice.DiPoint)
                {
                    invalidReasons.Add(ResStr(1));
                }
                else
                {
                    invalidReasons.Add(ResStr(2));
                }

            }


            if (item.Name.IsNullOrEmpty())
            {
                invalidReasons.Add(ResStr(3));
            }

            // The first element is true only when no message was added, e.g. a named item with one
            // valid axis gives (true, empty list).
            return (invalidReasons.Any().Not(), invalidReasons);
        }

        static string ResStr(int no)
        {
            return ViewerPlugin.ResStr.Get(nameof(SamplingSettingSeq), no);
        }
    }

    internal record class SelectableAxis(AxisType Axis, int MainAxisNo, string Name);
}
