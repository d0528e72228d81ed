namespace ALTEVO.Core.Processing {
    /// <summary>
    /// Success is the zero value, so a default status means success.
    /// </summary>
    public enum ExecutionStatus {
        Success,
        Skipped,
        Error,
        // The names the callers (060, 075) use for the same states.
        Done = Success, Successful = Success, OnError = Error
    }
}
