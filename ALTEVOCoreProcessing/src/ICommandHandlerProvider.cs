namespace ALTEVO.Core.Processing {
    /// <summary>
    /// Represents a Provider of <see cref="ICommandHandler{TCommand}"/> and <see cref="ICommandHandler{TCommand,TResult}"/> objects
    /// </summary>
    public interface ICommandHandlerProvider {
        /// <summary>
        /// Gets <see cref="ICommandHandler{TCommand}"/> object
        /// </summary>
        ICommandHandler<TCommand> GetHandler<TCommand>() where TCommand : ICommand;

        /// <summary>
        /// Gets <see cref="ICommandHandler{TCommand,TResult}"/> object
        /// </summary>
        ICommandHandler<TCommand, TResult> GetHandler<TCommand, TResult>() where TCommand : ICommand<TResult>;
    }
}
