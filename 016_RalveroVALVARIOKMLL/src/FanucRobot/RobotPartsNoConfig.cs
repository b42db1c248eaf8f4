/*
 * Holds the settings for reading a parts number from a robot register: whether to read, the
 * register number, whether the register is numeric or string, and a table of up to 30
 * register-value-to-number pairs. The Flow property maps these to INI keys with defaults and backs
 * ReadInner and WriteInner. Validate resizes the pair table and normalizes numeric values. The CSV
 * methods import and export the valid pairs.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Text;
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.NcLib;
using Microsoft.VisualBasic;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLL.FanucRobot;

namespace Ralvero.VALVARIO.KMLL.FanucRobot
{
    [TypeConverter(typeof(CommentPropertyConverter))]
    public class RobotPartsNoConfig : ConfigBase
    {
        /// <summary>
        /// RobotDevice.ConnectOrReconnect reads this flag, RegisterNo and RobotRegisterType to
        /// decide whether to add a register entry and which kind.
        /// </summary>
        public bool ReadEnabled { get; set; } = false;
        public int RegisterNo { get; set; } = 100;

        public Range<int> PartsNoRegisterNoRange => Range.New(0, 99999);
        public RobotRegisterType RobotRegisterType { get; set; } = RobotRegisterType.Number;
        public bool ReplaceRegisterValueToNo { get; set; } = false;

        public List<RegisterValuePartsNoInfo> ValueNoInfoList { get; set; } = new List<RegisterValuePartsNoInfo>();
        public int ValuePairMaxCount => 30;

        public RobotPartsNoConfig()
        {
            // Initialize is given ValuePairMaxCount (30) and a factory for empty entries, which
            // stay invalid until both Value and No are set.
            ValueNoInfoList.Initialize(ValuePairMaxCount, x => new RegisterValuePartsNoInfo());
        }

        /// <summary>
        /// Built fresh on each access and bound to this instance; the defaults given here match the
        /// property initializers.
        /// </summary>
        private IniFlow<RobotPartsNoConfig> Flow
        {
            get
            {
                var ret = new IniFlow<RobotPartsNoConfig>(this);
                ret.Add(x => x.ReadEnabled, false);
                ret.Add(x => x.RegisterNo, 100);
                ret.Add(x => x.RobotRegisterType, RobotRegisterType.Number);
                ret.Add(x => x.ReplaceRegisterValueToNo, false);
                ret.AddConfigList(ValueNoInfoList, nameof(ValueNoInfoList));
                return ret;
            }
        }

        protected override bool ReadInner(IniBase ini)
        {
            return Flow.Read(ini);
        }

        protected override bool WriteInner(IniBase ini, bool all)
        {
            return Flow.Write(ini, all);
        }

        /// <summary>
        /// First resizes the pair table to 30 entries. Then, for numeric registers only, rewrites
        /// each valid Value into a canonical number string so textual variants of the same number
        /// compare equal. String registers keep their values as typed.
        /// </summary>
        public override void Validate()
        {
            ValueNoInfoList.Resize(ValuePairMaxCount, x => new RegisterValuePartsNoInfo());

            if (RobotRegisterType == RobotRegisterType.Number)
            {
                foreach (var info in ValueNoInfoList)
                {
                    if (info.Valid)
                    {
                        double d;
                        // StrConv Narrow turns full-width characters into half-width before
                        // parsing, so a full-width "１．５０" becomes "1.50", parses, and is stored as
                        // "1.5" in invariant formatting; unparsable values are left as they are.
                        if (double.TryParse(Strings.StrConv(info.Value, VbStrConv.Narrow), out d))
                        {
                            info.Value = d.ToString(System.Globalization.CultureInfo.InvariantCulture);
                        }
                    }
                }
            }
        }

        //value,No ペアリストの値No重複のチェック
        public bool CheckInfoListDuplicate()
        {
            // Checks for repeated register values among the valid pairs, comparing only the Value
            // strings ordinally; returns true when all are distinct. After Validate on a numeric
            // register, "1" and "1.0" both read "1" and count as duplicates.
            var srcList = ValueNoInfoList.Where(x => x.Valid).Select(x => x.Value).ToList();
            return srcList.Count() == srcList.Distinct().Count();
        }

        /// <summary>
        /// Decodes UTF-8 CSV bytes and replaces the whole pair list with its valid rows. Rows with
        /// fewer than two columns are dropped, and columns beyond the second are ignored. The list
        /// can end up shorter than 30 until Validate resizes it.
        /// </summary>
        public void SetRobotValueNoPair(byte[] hexStrToBytes)
        {
            var csv = new Csv();
            string decodeStr = hexStrToBytes.DecodeToStr(CsvEncoding);
            csv.FromStrings(decodeStr.SplitCRLF());
            var infoList = new List<RegisterValuePartsNoInfo>();

            foreach (var line in csv)
            {
                if (line.Count >= 2)
                {
                    var info = new RegisterValuePartsNoInfo()
                    {
                        Value = line[0],
                        No = line[1],
                    };
                    if (info.Valid)
                    {
                        infoList.Add(info);
                    }
                }
            }
            //上書きコピー
            ValueNoInfoList.Clear();
            ValueNoInfoList.AddRange(infoList);
        }

        private Encoding CsvEncoding => Encoding.UTF8;

        /// <summary>
        /// Exports only the valid pairs as Value,No rows, the same column order SetRobotValueNoPair
        /// reads.
        /// </summary>
        public byte[] GetValueNoSetCsvBytes()
        {
            var csv = new Csv();

            foreach (var info in ValueNoInfoList)
            {
                if (info.Valid)
                {
                    csv.Add(new string[] { info.Value, info.No });
                }
            }
            return csv.ToBytes();
        }
    }

    /// <summary>
    /// One register-value-to-parts-number pair; it counts as usable only when both strings are
    /// non-empty.
    /// </summary>
    public class RegisterValuePartsNoInfo : ConfigBase
    {
        public string Value { get; set; } = "";
        public string No { get; set; } = "";

        private IniFlow<RegisterValuePartsNoInfo> Flow
        {
            get
            {
                var ret = new IniFlow<RegisterValuePartsNoInfo>(this);
                ret.Add(x => x.Value, "");
                ret.Add(x => x.No, "");
                return ret;
            }
        }

        public bool Valid => Value.IsNullOrEmpty().Not() && No.IsNullOrEmpty().Not();

        protected override bool ReadInner(IniBase ini)
        {
            return Flow.Read(ini);
        }

        protected override bool WriteInner(IniBase ini, bool all)
        {
            return Flow.Write(ini, all);
        }

        public void CopyFrom(RegisterValuePartsNoInfo srcInfo)
        {
            Value = srcInfo.Value;
            No = srcInfo.No;
        }
    }
}
