namespace ALTEVO.Core.Processing {
    /// <summary>
    /// Validation and handling are separate calls; a caller decides whether to handle after a
    /// failed validation.
    /// </summary>
    public interface IQueryHandler<in TQuery, TResult> where TQuery : IQuery<TResult> {
        /// <summary>
        /// Validates given query
        /// </summary>
        Task<ValidationResult> ValidateAsync(TQuery query, CancellationToken ct = default);
        
        /// <summary>
        /// Handles given query
        /// </summary>
        Task<QueryResult<TResult>> HandleAsync(TQuery query, CancellationToken ct = default);    
    }
}
