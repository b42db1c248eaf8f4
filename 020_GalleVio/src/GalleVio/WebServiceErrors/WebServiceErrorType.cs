namespace GalleVio.WebServiceErrors
{
    /// <summary>
    /// Errors the server reports as the code of a fault; the client shows its own message for each.
    /// </summary>
    public enum WebServiceErrorType
    {
        None = 0,
        /// <summary>ユーザーIDまたはパスワードが違う</summary>
        LoginFailed = 1,
        /// <summary>ログインキーが無効(期限切れ)</summary>
        InvalidLoginKey = 2,
        /// <summary>ライセンスがない</summary>
        NotLicensed = 3,
    }
}
