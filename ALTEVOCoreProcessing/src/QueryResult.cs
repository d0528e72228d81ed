/*
 * Outcome of a query handler: Ok, NoData or Error status with an optional value, exception and
 * message; AsTask wraps the instance in a completed task for async returns.
 */
namespace ALTEVO.Core.Processing {
    public class QueryResult<TResult> {
        /// <summary>
        /// Each read builds a new instance whose Value is left at its default.
        /// </summary>
        public static QueryResult<TResult> NoData => new() { Status = QueryStatus.NoData };

        public QueryStatus Status { get; set; } = QueryStatus.Ok;

        public TResult? Value { get; set; }

        public Exception? Exception { get; set; }
        public string? ErrorMessage { get; set; }

        public QueryResult() {
        }

        public QueryResult(TResult? value, QueryStatus status = QueryStatus.Ok) {
            Value = value;
            Status = status;
        }

        public QueryResult(Exception exception) {
            Exception = exception;
            // A null exception still gives Error status, with a null message.
            ErrorMessage = exception?.Message;
            Status = QueryStatus.Error;
        }

        public static QueryResult<TResult> Error(Exception exception) => new(exception);

        public static QueryResult<TResult> Error(string errorMessage) =>
            new() { ErrorMessage = errorMessage, Status = QueryStatus.Error };

        public Task<QueryResult<TResult>> AsTask() {
            return Task.FromResult(this);
        }
    }
}
