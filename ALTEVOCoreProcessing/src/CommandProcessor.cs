/*
 * Runs a command through its handler in two phases: it fetches the handler from the provider, asks
 * it to validate the command, and only if validation succeeds asks it to handle the command. Both
 * overloads follow the same steps and differ only in whether the handler returns a typed result.
 * Cancellation is logged as a warning and rethrown unchanged in either phase, while other failures
 * are rethrown as processor exceptions. A failed validation is logged once per error and raised as
 * a validation exception that carries the errors.
 */
using System;
using System.Collections.Generic;
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.Processing.Exceptions;
using Microsoft.Extensions.Logging;

namespace ALTEVO.Core.Processing;

/// <inheritdoc />
public class CommandProcessor : ICommandProcessor
{
	
	/// <inheritdoc />
	public CommandProcessor(ICommandHandlerProvider commandHandlerProvider, ILogger<CommandProcessor> logger)
	{
		CommandHandlerProvider = commandHandlerProvider ?? throw new ArgumentNullException(nameof(commandHandlerProvider));
		Logger = logger ?? throw new ArgumentNullException(nameof(logger));
	}

	private ICommandHandlerProvider CommandHandlerProvider { get; }
	private ILogger<CommandProcessor> Logger { get; }

	/// <inheritdoc />
	public async Task<ExecutionResult<TResult>> ProcessAsync<TCommand, TResult>(TCommand command, CancellationToken cancellationToken = default) 
		where TCommand : ICommand<TResult>
	{
		Logger.LogTrace("Get command handler.");
		// Resolution happens outside any try block, so a missing registration reaches the caller
		// as the provider's own exception rather than as a processing failure.
		var handler = CommandHandlerProvider.GetHandler<TCommand, TResult>();
		var commandType = command.GetType();
		var handlerType = handler.GetType();
		
		ValidationResult validationResult;
		try
		{
			Logger.LogTrace($"Validate command {commandType.FullName} in command handler {handlerType.FullName}.");
			// Any non-cancellation exception from validation, including a processor exception, is
			// replaced by one built from the command and handler types.
			validationResult = await handler.ValidateAsync(command, cancellationToken);
		}
		catch (OperationCanceledException)
		{
			Logger.LogWarning($"Processing of command {commandType.Name} was canceled during validation phase.");
			throw;
		}
		catch (Exception ex)
		{
			throw CommandProcessorException.CreateProcessingFailed(commandType, handlerType, ex);
		}

		if (!validationResult.Succeeded)
		{
			LogValidationErrors(Logger, validationResult.Errors);
			
			// This is thrown outside both try blocks, so the caller receives this validation
			// exception unchanged.
			throw new ValidationException($"Validation failed for command {commandType.FullName} in command handler {handlerType.FullName}.", validationResult.Errors);
		}

		try
		{
			Logger.LogTrace($"Handle command {commandType.FullName} in command handler {handler.GetType().FullName}.");
			var result = await handler.HandleAsync(command, cancellationToken);
			// A null result is rejected here, and the processor exception thrown for it passes
			// through the filter below instead of being replaced by a processing failure.
			return result ?? throw CommandProcessorException.CreateExecutionResultCannotBeNull();
		}
		catch (OperationCanceledException)
		{
			Logger.LogWarning($"Processing of command {commandType.Name} was canceled during handling phase.");
			throw;
		}
		catch (Exception ex) when (ex is not CommandProcessorException)
		{
			// Unlike the validation phase, this failure is built from the command and handler
			// instances rather than their types.
			throw CommandProcessorException.ProcessingFailed(command, handler, ex);
		}
	}
	
	/// <inheritdoc />
	public async Task<ExecutionResult> ProcessAsync<TCommand>(TCommand command, CancellationToken cancellationToken = default) 
		where TCommand : ICommand
	{
		Logger.LogTrace("Get command handler.");
		// This follows the same sequence as the typed overload, for handlers that return a plain
		// execution result.
		var handler = CommandHandlerProvider.GetHandler<TCommand>();
		var commandType = command.GetType();
		var handlerType = handler.GetType();
		
		ValidationResult validationResult;
		try
		{
			Logger.LogTrace($"Validate command {commandType.FullName} in command handler {handlerType.FullName}.");
			validationResult = await handler.ValidateAsync(command, cancellationToken);
		}
		catch (OperationCanceledException)
		{
			Logger.LogWarning($"Processing of command {commandType.Name} was canceled during validation phase.");
			throw;
		}
		catch (Exception ex)
		{
			throw CommandProcessorException.CreateProcessingFailed(commandType, handlerType, ex);
		}

		if (!validationResult.Succeeded)
		{
			LogValidationErrors(Logger, validationResult.Errors);
			
			throw new ValidationException($"Validation failed for command {commandType.FullName} in command handler {handlerType.FullName}.", validationResult.Errors);
		}

		try
		{
			Logger.LogTrace($"Handle command {commandType.FullName} in command handler {handler.GetType().FullName}.");
			var result = await handler.HandleAsync(command, cancellationToken);
			return result ?? throw CommandProcessorException.CreateExecutionResultCannotBeNull();
		}
		catch (OperationCanceledException)
		{
			Logger.LogWarning($"Processing of command {commandType.Name} was canceled during handling phase.");
			throw;
		}
		catch (Exception ex) when (ex is not CommandProcessorException)
		{
			throw CommandProcessorException.ProcessingFailed(command, handler, ex);
		}
	}

	/// <summary>
	/// Writes one error log entry per validation error; a null list logs nothing.
	/// </summary>
	internal static void LogValidationErrors(ILogger logger, IList<ValidationError>? errors)
	{
		if (errors == null) return;
		foreach (var error in errors)
		{
			// For example, member names Name and Age give the suffix ", (members: Name, Age)".
			// Null member names give an empty suffix, and an empty list gives ", (members: )".
			var memers = error.MemberNames == null ? "" : ", (members: " + string.Join(", ", error.MemberNames) + ")";
			logger.LogError($"Validation failed: [{error.ErrorCode}] '{error.Message}'{memers}");
		}
	}
}
