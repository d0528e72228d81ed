/*
 * Outcome objects for command handlers and processors: a status with an optional exception and
 * message, and in the generic form a value. Static members and constructors build each state, and
 * AsTask wraps the instance in an already completed task for async signatures.
 */
namespace ALTEVO.Core.Processing {
    public class ExecutionResult {
        /// <summary>
        /// Expression-bodied, so each read builds a fresh instance and changing one never alters
        /// another.
        /// </summary>
        public static ExecutionResult Skipped => new() { Status = ExecutionStatus.Skipped };
        public ExecutionStatus Status { get; set; } = ExecutionStatus.Success;

        public Exception? Exception { get; set; }
        public string? ErrorMessage { get; set; }

        public ExecutionResult() {
        }

        public ExecutionResult(ExecutionStatus status) {
            Status = status;
        }

        public ExecutionResult(Exception exception) {
            Exception = exception;
            // A null exception still yields Error status, with a null message.
            ErrorMessage = exception?.Message;
            Status = ExecutionStatus.Error;
        }

        public static ExecutionResult Error(Exception exception) => new(exception);

        public static ExecutionResult Error(string errorMessage) =>
            new() { ErrorMessage = errorMessage, Status = ExecutionStatus.Error };

        public Task<ExecutionResult> AsTask() {
            return Task.FromResult(this);
        }
    }

    public class ExecutionResult<TResult> : ExecutionResult {
        /// <summary>
        /// Hides the base Skipped so callers get the typed result; the inherited Error factories
        /// still return the non-generic type.
        /// </summary>
        public static new ExecutionResult<TResult> Skipped => new() { Status = ExecutionStatus.Skipped };
        public TResult? Value { get; set; }

        public ExecutionResult() {
        }

        public ExecutionResult(TResult? value, ExecutionStatus status = ExecutionStatus.Success) {
            Value = value;
            Status = status;
        }

        public ExecutionResult(Exception exception) : base(exception) {
        }

        public new Task<ExecutionResult<TResult>> AsTask() {
            return Task.FromResult(this);
        }
    }
}
