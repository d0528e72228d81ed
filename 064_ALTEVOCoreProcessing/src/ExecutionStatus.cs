namespace ALTEVO.Core.Processing {
    /// <summary>
    /// Success is the zero value, so a default status means success.
    /// </summary>
    public enum ExecutionStatus {
        Success,
        Skipped,
        Error
    }
}
