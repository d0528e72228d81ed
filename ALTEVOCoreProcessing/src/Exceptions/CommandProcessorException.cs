/*
 * Builds the exceptions raised while processing commands, and only through internal factory
 * methods, since both constructors are private. Each factory fills a template from
 * ExceptionMessages. The processing-failure factories keep the failing exception as
 * InnerException, so callers can still reach it through the helpers in ProcessingCoreException.
 */
#nullable enable

namespace ALTEVO.Core.Processing.Exceptions;

/// <summary>
///   Exception thrown in the <see cref="CommandProcessor" />.
/// </summary>
public sealed class CommandProcessorException : ProcessingCoreException
{
    private CommandProcessorException(string message, Exception? innerException) : base(message,
        innerException)
    {
    }

    private CommandProcessorException(string message) : base(message)
    {
    }

    /// <summary>
    /// Takes the types directly, for callers without a typed command or handler instance. A null
    /// type leaves its placeholder empty, because string.Format writes null arguments as empty
    /// strings.
    /// </summary>
    internal static CommandProcessorException CreateProcessingFailed(Type? commandType,
        Type? handlerType,
        Exception innerException)
    {
        return new CommandProcessorException(
            string.Format(ExceptionMessages.CommandProcessingFailed, commandType?.FullName, handlerType?.FullName),
            innerException);
    }

    /// <summary>
    /// Uses the runtime types of the command and handler rather than TCommand, so a derived command
    /// reports its own full name. The overload below does the same for commands that return a
    /// result.
    /// </summary>
    internal static CommandProcessorException ProcessingFailed<TCommand>(TCommand command,
        ICommandHandler<TCommand>? commandHandler,
        Exception innerException) where TCommand : ICommand
    {
        return new CommandProcessorException(
            string.Format(ExceptionMessages.CommandProcessingFailed, command?.GetType().FullName,
                commandHandler?.GetType().FullName),
            innerException);
    }

    internal static CommandProcessorException ProcessingFailed<TCommand, TResult>(TCommand command,
        ICommandHandler<TCommand, TResult>? commandHandler,
        Exception innerException) where TCommand : ICommand<TResult>
    {
        return new CommandProcessorException(
            string.Format(ExceptionMessages.CommandProcessingFailed, command?.GetType().FullName,
                commandHandler?.GetType().FullName),
            innerException);
    }

    /// <summary>
    /// Names the static type argument, since no command instance is available here.
    /// </summary>
    internal static CommandProcessorException CommandHandlerNotRegistered<TCommand>() where TCommand : ICommand
    {
        return
            new CommandProcessorException(string.Format(ExceptionMessages.CommandHandlerNotRegistered,
                typeof(TCommand).FullName));
    }

    internal static CommandProcessorException CommandHandlerNotRegistered<TCommand, TResult>()
        where TCommand : ICommand<TResult>
    {
        return
            new CommandProcessorException(string.Format(ExceptionMessages.CommandHandlerNotRegistered,
                typeof(TCommand).FullName));
    }

    internal static CommandProcessorException CreateExecutionResultCannotBeNull()
    {
        return new CommandProcessorException(ExceptionMessages.ExecutionResultCannotBeNull);
    }
}
