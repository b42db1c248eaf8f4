namespace GalleVio.McAccidentStatus2
{
    using Ralvero.Common.Data;

    /// <summary>専門分野種別</summary>
    public enum McAccident2SpecialtyType
    {
        /// <summary>指定無</summary>
        [KeyValue("Name", "")]
        None = 0,

        /// <summary>機械</summary>
        [KeyValue("Name", 1)]
        Machine,
        /// <summary>電気</summary>
        [KeyValue("Name", 2)]
        Electric,
        /// <summary>機械・電気</summary>
        [KeyValue("Name", 3)]
        MachineAndElectric,
    }
}
