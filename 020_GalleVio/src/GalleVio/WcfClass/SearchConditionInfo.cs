using Ralvero.Common.Data;

namespace GalleVio.WcfClass
{
    /// <summary>
    /// One filter of a search condition: whether it is on, and its value (a range or other config).
    /// </summary>
    public class SearchConditionInfo<T> : ConfigBase where T : ConfigBase
    {
        public SearchConditionInfo()
        {
        }

        public SearchConditionInfo(T info)
        {
            Info = info;
        }

        /// <summary>この条件で絞り込むか</summary>
        public bool Enabled { get; set; }

        /// <summary>条件の値</summary>
        public T Info { get; set; }

        private IniFlow<SearchConditionInfo<T>> Flow
        {
            get
            {
                var flow = new IniFlow<SearchConditionInfo<T>>(this);
                flow.Add(x => x.Enabled, false);
                flow.AddConfig(Info, nameof(Info));
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);

        /// <summary>有効なときだけ値を確認します。</summary>
        public override void Validate()
        {
            if (Enabled)
            {
                Info.Validate();
            }
        }
    }
}
