/*
 * Keeps an INI-style file entirely in memory as a dictionary of sections, each a dictionary of key
 * to value, and reads or writes it as a whole. The full constructor loads the file when a path is
 * given. The GetValue and SetValue overrides work on the section named by FullSection from
 * IniBase. Dispose writes everything back only when something changed since the last load or save.
 * Text goes through ToStrings and FromStrings using the markers in IniOnMemoryConvertInfo, and the
 * file forms add an optional leading Encoding=name line so that reading and writing agree on the
 * encoding.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;


namespace Ralvero.Common.Data
{
    /// <summary>
    /// INIt@C
    /// </summary>
    public class IniOnMemory : IniBase
    {
        /// <summary>
        /// An empty path means nothing is read here and Dispose never writes.
        /// </summary>
        public IniOnMemory() : this("")
        {
        }

        public IniOnMemory(string path) : this(path, new IniOnMemoryConvertInfo())
        {
        }

        /// <summary>
        /// Defaults to square-bracket sections, the = separator and SJis.Encoding.
        /// </summary>
        public IniOnMemory(string path, IniOnMemoryConvertInfo convertInfo) : this(path, convertInfo, SJis.Encoding)
        {
        }

        /// <summary>INIt@C</summary>
        /// <param name="path">INIt@CΪÂt@C</param>
        /// <param name="encoding">ImoOG</param>
        public IniOnMemory(string path, IniOnMemoryConvertInfo convertInfo, Encoding encoding) : base(path)
        {
            // These three are set before ReadAll because reading needs ConvertInfo and Encoding,
            // and ReadAll may replace Encoding from the file's first line.
            ValueChanged = false;
            ConvertInfo = convertInfo;
            Encoding = encoding;

            if(!FilePath.IsNullOrEmpty())
            {
                ReadAll();
            }

            // FromStrings leaves Section at the last header it parsed, so it is reset here and the
            // new object starts on the empty section; SubKey is reset likewise.
            Section = "";
            SubKey = "";
        }

        public override void Dispose()
        {
            // Saving happens only here, so changes to an object created without a path stay in
            // memory.
            if(!FilePath.IsNullOrEmpty() && ValueChanged)
            {
                WriteAll();
            }
        }

        // [Section][Key]Value
        readonly Dictionary<string, Dictionary<string, string>> _Sections = new Dictionary<string, Dictionary<string, string>>();

        /// <summary>ln`FbNmΐ⑔Ă</summary>
        bool ValueChanged
        {
            // Set by SetValue, FromStrings and RemoveKey, and cleared after ReadAll and WriteAll;
            // Dispose uses it to skip writing an unchanged file.
            get;
            set;
        }

        private IniOnMemoryConvertInfo ConvertInfo
        {
            get;
        }

        /// <summary>Ă񂪂ÔƂ񂪂̏o͂̂oOG</summary>
        public Encoding Encoding
        {
            // Also replaced by FromBytesForFile when the data starts with an Encoding= line, and
            // compared with SJis.Encoding in ToBytesForFile to decide whether that line is
            // written.
            get;
            set;
        }

        /// <summary>lǂݏo</summary>
        /// <param name="key">LątvL[</param>
        /// <param name="value">sݔ</param>
        protected override void GetValue(string key, out string value, string defaultValue)
        {
            // Values are looked up under FullSection, and a null there is rejected before any
            // lookup.
            if(FullSection == null)
            {
                throw new Exception();
            }

            // A missing section and a missing key both fall through to defaultValue, so callers
            // cannot tell them apart from the result.
            if(_Sections.TryGetValue(FullSection, out var dic) && dic.TryGetValue(key, out value))
            {
                return;
            }

            value = defaultValue;
        }

        /// <summary>l</summary>
        /// <param name="key">LątvL[</param>
        /// <param name="value">lBOG</param>
        protected override void SetValue(string key, string value)
        {
            if(FullSection == null)
            {
                throw new Exception();
            }

            // Sections are created on first write, so a section exists in the dictionary only once
            // a key was set in it.
            if(!_Sections.TryGetValue(FullSection, out var dic))
            {
                dic = new Dictionary<string, string>();
                _Sections.Add(FullSection, dic);
            }

            // The indexer overwrites an existing key, so a repeated key keeps its last value;
            // every call marks the data as changed, even when the value is the same.
            dic[key]     = value;
            ValueChanged = true;
        }

        public bool Equals(IniOnMemory ini)
        {
            return Equals(ini, false);
        }

        public bool Equals(IniOnMemory ini, bool writeLog)
        {
            // Section names found in only one object are the union minus the intersection, e.g.
            // {A,B} and {B,C} give {A,C}, and any such name makes the objects unequal.
            var sections0 = new List<string>(_Sections.Keys);
            var sections1 = new List<string>(ini._Sections.Keys);
            sections0.Sort();
            sections1.Sort();

            var secUnSame = sections0.Union(sections1).Except(sections0.Intersect(sections1)).ToList();

            if(secUnSame.Any())
            {
                if(writeLog)
                {
                    Log.Add($"Section mismatch  Section={secUnSame.JoinStr(",")}", false);
                }

                return false;
            }

            // After the name check both objects hold the same section names, so indexing
            // ini._Sections[sec] finds each one.
            foreach(string sec in _Sections.Keys)
            {
                var keys0 = new List<string>(_Sections[sec].Keys);
                var keys1 = new List<string>(ini._Sections[sec].Keys);
                keys0.Sort();
                keys1.Sort();

                // Keys are compared the same way per section, so after this check the value loop
                // can index ini's section by every key of this one.
                var keyUnSame = keys0.Union(keys1).Except(keys0.Intersect(keys1)).ToList();

                if(keyUnSame.Any())
                {
                    if(writeLog)
                    {
                        Log.Add($"Key mismatch  Section={sec} Key={keyUnSame.JoinStr(",")}", false);
                    }

                    return false;
                }

                foreach(string key in _Sections[sec].Keys)
                {
                    // Values are compared with ordinal string equality; the first differing value
                    // ends the comparison, so with writeLog only that first mismatch is logged.
                    if(_Sections[sec][key] != ini._Sections[sec][key])
                    {
                        if(writeLog)
                        {
                            Log.Add($"Value mismatch  Section={sec} Key={key}", false);
                        }

                        return false;
                    }
                }
            }

            return true;
        }

        public override Dictionary<string, string> GetItems()
        {
            // An unknown section gives an empty dictionary rather than an exception.
            if(!_Sections.ContainsKey(FullSection))
            {
                return new Dictionary<string, string>();
            }

            // A copy is returned, so callers can change it without touching stored values.
            return new Dictionary<string, string>(_Sections[FullSection]);
        }

        public override List<string> GetSections()
        {
            return new List<string>(_Sections.Keys);
        }

        public byte[] ToBytes()
        {
            // Lines are joined with a single LF and encoded by EncodeToBytes; no Encoding= line is
            // added, unlike ToBytesForFile.
            return ToStrings().JoinStr("\n").EncodeToBytes();
        }

        public IList<string> ToStrings()
        {
            return ToStrings(ConvertInfo);
        }

        public IList<string> ToStrings(IniOnMemoryConvertInfo info)
        {
            var lines = new List<string>();

            // Each section becomes its header line, its key/value lines and a blank line, e.g.
            // section A with x=1 gives "[A]", "x=1", ""; a section with an empty name is written
            // as "[]".
            foreach(var sec in _Sections)
            {
                lines.Add(info.SectionBeginStr + sec.Key + info.SectionEndStr);

                foreach(var keyVal in sec.Value)
                {
                    lines.Add(keyVal.Key + info.KeyValueSeparatorStr + keyVal.Value);
                }

                lines.Add("");
            }

            return lines;
        }

        public void FromBytes(byte[] bytes)
        {
            // Null bytes parse as no lines, which still clears all sections.
            var lines = new string[] { };

            if(bytes != null)
            {
                lines = bytes.DecodeToStr().SplitCRLF();
            }

            FromStrings(lines);
        }

        public void FromStrings(IList<string> lines)
        {
            FromStrings(lines, ConvertInfo);
        }

        public void FromStrings(IList<string> lines, IniOnMemoryConvertInfo info)
        {
            // Existing data is cleared first, so this replaces rather than merges, and keys before
            // the first header are set while Section is empty.
            _Sections.Clear();
            Section = "";

            foreach(string l in lines)
            {
                if(l.IsNullOrWhiteSpace())
                {
                    continue;
                }

                string line = l.Trim();

                // With the defaults, "[Main]" loses the leading "[" to give "Main]" and is then
                // cut before the last "]" to give "Main"; a line that starts with "[" but has no
                // "]" is not a header and is tried as a key/value line.
                if(line.StartsWith(info.SectionBeginStr))
                {
                    line = line.Mid(info.SectionBeginStr.Length);

                    if(line.Contains(info.SectionEndStr))
                    {
                        Section = line.Left(line.LastIndexOf(info.SectionEndStr));
                        continue;
                    }
                }

                // Key and value are cut from the untrimmed line at the first separator, so "a =
                // b=c" gives key "a " and value " b=c"; lines without a separator are ignored.
                if(l.Contains(info.KeyValueSeparatorStr))
                {
                    string key = l.Left(l.IndexOf(info.KeyValueSeparatorStr));
                    string val = l.Mid(l.IndexOf(info.KeyValueSeparatorStr) + info.KeyValueSeparatorStr.Length);

                    SetValue(key, val);
                }
            }

            // The data is marked changed even when no lines were read; ReadAll clears the flag
            // again after loading.
            ValueChanged = true;
        }

        /// <summary>Stĉlǂݍ</summary>
        void ReadAll()
        {
            // Clearing first means a missing file leaves an empty object rather than old data.
            _Sections.Clear();

            if(!File.Exists(FilePath))
            {
                return;
            }

            ReadAllInner();

            // Loading goes through SetValue, which sets the flag, so it is cleared here to keep a
            // freshly read file from being rewritten on Dispose.
            ValueChanged = false;
        }

        protected virtual void ReadAllInner()
        {
            var buf = File.ReadAllBytes(FilePath);
            FromBytesForFile(buf);
        }
        public void FromBytesForFile(byte[] bytes)
        {
            // The bytes are read twice: first as ASCII to look only at the first line, then with
            // the chosen encoding for the content.
            int skipCount = 0;
            string firstLine = "";
            using(var stream = new System.IO.MemoryStream(bytes))
            {
                using(var reader = new System.IO.StreamReader(stream, System.Text.Encoding.ASCII))
                {
                    if(!reader.EndOfStream)
                    {
                        firstLine = reader.ReadLine();
                    }

                    reader.Close();
                }
            }

            // For a first line "Encoding=utf-8", the name after '=' goes to Encoding.GetEncoding
            // and that line is skipped; the word is matched ignoring case, and an unknown name
            // makes GetEncoding throw.
            var sp = firstLine.Split('=');

            if(sp.ValueOrDefault(0).EqualsIgnoreCase("Encoding"))
            {
                this.Encoding = Encoding.GetEncoding(sp.ValueOrDefault(1));
                skipCount = 1;
            }

            var lines = new List<string>();
            using(var stream = new System.IO.MemoryStream(bytes))
            {
                // This StreamReader constructor also lets a byte order mark at the start of the
                // data take precedence over Encoding.
                using(var reader = new System.IO.StreamReader(stream, this.Encoding))
                {
                    while(!reader.EndOfStream)
                    {
                        lines.Add(reader.ReadLine());
                    }

                    reader.Close();
                }
            }

            // Only the Encoding= line is dropped, and the rest is parsed with ConvertInfo.
            FromStrings(lines.Skip(skipCount).ToList());
        }

        /// <summary>Stĉln݂</summary>
        void WriteAll()
        {
            // The flag is cleared after writing so a later Dispose does not write again unless
            // something changes.
            WriteAllInner();

            ValueChanged = false;
        }

        protected virtual void WriteAllInner()
        {
            var buffer = ToBytesForFile();
            FilePath.ToFile().WriteAllBytes(buffer, true);
        }

        public byte[] ToBytesForFile()
        {
            var lines = new List<string>();
            // The header is written only when the encoding's web name differs from
            // SJis.Encoding's; FromBytesForFile reads data without it using the object's current
            // Encoding.
            if(this.Encoding.WebName != SJis.Encoding.WebName)
            {
                lines.Add("Encoding=" + this.Encoding.WebName);
            }
            lines.AddRange(this.ToStrings());
            using(var stream = new System.IO.MemoryStream())
            {
                // StreamWriter ends every line with Environment.NewLine and writes the encoding's
                // preamble, if it has one, before the first line.
                using(var writer = new System.IO.StreamWriter(stream, this.Encoding))
                {
                    foreach(var line in lines)
                    {
                        writer.WriteLine(line);
                    }

                    // Flushing before ToArray puts all buffered text into the stream before the
                    // bytes are copied out.
                    writer.Flush();
                    return stream.ToArray();
                }
            }
        }

        /// <summary>v~eBu \n {CODE\n}u \r {CODE\r}ɕϊB</summary>
        /// <remarks>
        /// ݒlu \r {CODE\r}ANu \n {CODE\n}ɕϊA
        /// łʑμ͉švZ悤ɂȂB
        /// </remarks>
        public void ReplaceValueCRLF(string newValue)
        {
            // Keys are copied to a list so values can be reassigned while looping; null values
            // become empty strings, and ReplaceCRLF decides how line breaks map to newValue.
            foreach(var sec in _Sections)
            {
                foreach(var key in sec.Value.Keys.ToList())
                {
                    sec.Value[key] = sec.Value[key]?.ReplaceCRLF(newValue) ?? "";
                }
            }
        }

        /// <summary>
        /// The placeholders are a backslash and a letter inside braces, not control characters, so
        /// an escaped value holds no line break.
        /// </summary>
        const string CrReplaceStr = "{CODE\\r}";
        const string LfReplaceStr = "{CODE\\n}";

        /// <summary>v~eBu \n {CODE\n}u \r {CODE\r}ɕϊB</summary>
        /// <remarks>
        /// ݒl\r\nuZɕϊA
        /// Zt@CΉł悤ɂȂB
        /// </remarks>
        public void ReplaceValueCRLF()
        {
            foreach(var sec in _Sections)
            {
                foreach(var key in sec.Value.Keys.ToList())
                {
                    // Each CR becomes the {CODE\r} text and each LF the {CODE\n} text, so a CR LF
                    // pair between a and b gives a{CODE\r}{CODE\n}b on one line; null becomes
                    // empty.
                    sec.Value[key] = sec.Value[key]?.Replace("\r", IniOnMemory.CrReplaceStr)?.Replace("\n", IniOnMemory.LfReplaceStr) ?? "";
                }
            }
        }

        /// <summary>v~eBu \n {CODE\n}u \r {CODE\r}ɕϊB</summary>
        /// <remarks>
        /// Zt@ClǂݍۂuZɕϊ
        /// v\r\nɕϊ
        /// </remarks>
        public void RestoreValueCRLF()
        {
            foreach(var sec in _Sections)
            {
                foreach(var key in sec.Value.Keys.ToList())
                {
                    // Reverses the escaping above, and any placeholder text a value already held
                    // before escaping also comes back as a real CR or LF.
                    sec.Value[key] = sec.Value[key]?.Replace(IniOnMemory.CrReplaceStr, "\r")?.Replace(IniOnMemory.LfReplaceStr, "\n") ?? "";
                }
            }
        }

        public void RemoveKey(string key)
        {
            // Only the current FullSection is searched; ValueChanged is set only when a key was
            // actually removed, so a missing key or section changes nothing.
            if(this._Sections.ValueOrDefault(this.FullSection)?.Remove(key) == true)
            {
                ValueChanged = true;
            }
        }
    }

    /// <summary>
    /// Markers for FromStrings and ToStrings; the parameterless form gives "[", "]" and "=", and
    /// longer strings are matched as whole substrings.
    /// </summary>
    public class IniOnMemoryConvertInfo
    {
        public string SectionBeginStr { get; set; }

        public string SectionEndStr { get; set; }

        public string KeyValueSeparatorStr { get; set; }

        public IniOnMemoryConvertInfo()
        {
            SectionBeginStr = "[";
            SectionEndStr = "]";
            KeyValueSeparatorStr = "=";
        }

        public IniOnMemoryConvertInfo(string sectionBeginStr, string sectionEndStr, string keyValueSeparatorStr)
        {
            SectionBeginStr = sectionBeginStr;
            SectionEndStr = sectionEndStr;
            KeyValueSeparatorStr = keyValueSeparatorStr;
        }
    }
}
