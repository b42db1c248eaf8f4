namespace QRCodeDecoderLibrary
{
    /// <summary>
    /// EncodingMode
    /// </summary>
    enum EncodingMode
    {
        /// <summary>
        /// Terminator
        /// </summary>
        Terminator    = 0,

        /// <summary>
        /// Numeric
        /// </summary>
        Numeric       = 1,

        /// <summary>
        /// AlphaNumeric
        /// </summary>
        AlphaNumeric  = 2,

        /// <summary>
        /// Append
        /// </summary>
        Append        = 3,

        /// <summary>
        /// Byte
        /// </summary>
        Byte          = 4,

        /// <summary>
        /// FNC1First
        /// </summary>
        FNC1First     = 5,

        /// <summary>
        /// Unknown6
        /// </summary>
        Unknown6      = 6,

        /// <summary>
        /// ECI
        /// </summary>
        ECI           = 7,

        /// <summary>
        /// Kanji
        /// </summary>
        Kanji         = 8,

        /// <summary>
        /// FNC1Second
        /// </summary>
        FNC1Second    = 9,

        /// <summary>
        /// Unknown10
        /// </summary>
        Unknown10     = 10,

        /// <summary>
        /// Unknown11
        /// </summary>
        Unknown11     = 11,

        /// <summary>
        /// Unknown12
        /// </summary>
        Unknown12     = 12,

        /// <summary>
        /// Unknown13
        /// </summary>
        Unknown13     = 13,

        /// <summary>
        /// Unknown14
        /// </summary>
        Unknown14     = 14,

        /// <summary>
        /// Unknown15
        /// </summary>
        Unknown15     = 15
    }

    /// <summary>
    /// ErrorCorrection
    /// </summary>
    enum ErrorCorrection
    {
        /// <summary>
        /// QR error-correction levels, weakest to strongest, numbered 0 to 3. L recovers about 7%
        /// of codewords, M about 15%, Q about 25% and H about 30%.
        /// </summary>
        L   = 0,
        M   = 1,
        Q   = 2,
        H   = 3
    }
}
