namespace GalleVio
{
    /// <summary>
    /// A screen or search condition that names itself in the operation logs.
    /// </summary>
    public interface IUserOperationInfo
    {
        /// <summary>操作ログに記録する画面名</summary>
        string OperationFormName { get; }
    }
}
