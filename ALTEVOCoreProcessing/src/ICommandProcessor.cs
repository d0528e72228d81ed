namespace ALTEVO.Core.Processing {
    /// <summary>
    /// The processor for <see cref="ICommand"/> and <see cref="ICommand{TResult}"/> objects
    /// </summary>
    public interface ICommandProcessor {
        /// <summary>
        /// Process the given <see cref="ICommand"/>
        /// </summary>
        Task<ExecutionResult> ProcessAsync<TCommand>(TCommand command, CancellationToken ct = default)
            where TCommand : ICommand;

        /// <summary>
        /// Process the given <see cref="ICommand{TResult}"/>
        /// </summary>
        Task<ExecutionResult<TResult>> ProcessAsync<TCommand, TResult>(TCommand command, CancellationToken ct = default)
            where TCommand : ICommand<TResult>;
    }
}
