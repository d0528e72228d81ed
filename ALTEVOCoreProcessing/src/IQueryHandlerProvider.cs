namespace ALTEVO.Core.Processing {
    /// <summary>
    /// Represents a Provider of <see cref="IQueryHandler{TQuery,TResult}"/> objects
    /// </summary>
    public interface IQueryHandlerProvider {
        /// <summary>
        /// Gets <see cref="IQueryHandler{TQuery,TResult}"/> object
        /// </summary>
        object GetHandler<TResult>(IQuery<TResult> query);
    }
}
