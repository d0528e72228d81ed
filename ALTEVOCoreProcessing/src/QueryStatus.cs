namespace ALTEVO.Core.Processing {
    /// <summary>
    /// Ok is the zero value and the default for new results.
    /// </summary>
    public enum QueryStatus {
        Ok,
        NoData,
        Error,
        // The names the callers (060) use for the same states.
        Successful = Ok, OnError = Error
    }
}
