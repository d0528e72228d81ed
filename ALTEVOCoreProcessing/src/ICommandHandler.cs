namespace ALTEVO.Core.Processing {
    /// <summary>
    /// Represents a command handler
    /// </summary>
    public interface ICommandHandler<in TCommand> where TCommand : ICommand {
        /// <summary>
        /// Validates given command
        /// </summary>
        Task<ValidationResult> ValidateAsync(TCommand command, CancellationToken ct = default);

        /// <summary>
        /// Handles given command
        /// </summary>
        Task<ExecutionResult> HandleAsync(TCommand command, CancellationToken ct = default);
    }

    /// <summary>
    /// Represents a command handler
    /// </summary>
    public interface ICommandHandler<in TCommand, TResult> where TCommand : ICommand<TResult> {
        /// <summary>
        /// Validates given command
        /// </summary>
        Task<ValidationResult> ValidateAsync(TCommand command, CancellationToken ct = default);

        /// <summary>
        /// Handles given command
        /// </summary>
        Task<ExecutionResult<TResult>> HandleAsync(TCommand command, CancellationToken ct = default);
    }
}
