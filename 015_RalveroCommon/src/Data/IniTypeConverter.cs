using System;


namespace Ralvero.Common.Data
{
    /// <summary>
    /// IniTypeConverter ɂȂƂȂ܂iIniFileASubKey VɊiOɎ‚API
    /// </summary>
    public abstract class IniTypeConverter
    {
        /// <summary>
        /// łTتƂȂ܂iIniportI
        /// </summary>
        /// <param name="type">^</param>
        /// <returns>TفiIniFileASubKey VɊiOɎ‚API</returns>
        public abstract bool VerifyType(Type type);

        /// <summary>
        /// Iu WFNgɓĊ񂩂猩ق_NXɃ^܂B
        /// IȂ炵Ă
        /// </summary>
        /// <param name="obj">  Wτ</param>
        /// <returns>񂩂猩ق_NX^B
        /// X[iT`Rj</returns>
        public abstract string TToStr(object obj);

        /// <summary>
        ///  Iu _NhWFNgɓĊ񂩂猩ق
        /// ^ɃLXgƂĊi[܂B
        /// L[[hɕID0wb_t@@@nj
        /// </summary>
        /// <param name="str">񂩂猩ق_NX</param>
        /// <returns> WFNg</returns>
        public abstract object StrToT(string str);
    }
}
