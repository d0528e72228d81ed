namespace ALTEVO.Core.Processing {
    /// <summary>
    /// TResult is inferred from the query, so callers need not name the query type.
    /// </summary>
    public interface IQueryProcessor {
        /// <summary>
        /// Processes given query
        /// </summary>
        Task<QueryResult<TResult>> ProcessAsync<TResult>(IQuery<TResult> query, CancellationToken ct = default);
    }
}
