/*
 * Resolves command handlers from the dependency injection container, with one lookup for commands
 * without a result and one for commands with a typed result. Each lookup asks the service provider
 * for the closed handler interface. When nothing is registered, it throws a processor exception
 * naming the command type instead of returning null, so callers can use the returned handler
 * directly.
 */
using System;
using ALTEVO.Core.Processing.Exceptions;
using Microsoft.Extensions.DependencyInjection;

namespace ALTEVO.Core.Processing;

/// <inheritdoc />
public class CommandHandlerProvider : ICommandHandlerProvider
{
	/// <inheritdoc />
	public CommandHandlerProvider(IServiceProvider serviceProvider)
	{
		ServiceProvider = serviceProvider ?? throw new ArgumentNullException(nameof(serviceProvider));
	}

	private IServiceProvider ServiceProvider { get; }

	/// <inheritdoc />
	public ICommandHandler<TCommand> GetHandler<TCommand>()
		where TCommand : ICommand
	{
		var handler = ServiceProvider.GetService<ICommandHandler<TCommand>>();
		if (handler == null)
		{
			throw CommandProcessorException.CommandHandlerNotRegistered<TCommand>();
		}

		return handler;
	}

	/// <inheritdoc />
	public ICommandHandler<TCommand, TResult> GetHandler<TCommand, TResult>()
		where TCommand : ICommand<TResult>
	{
		var handler = ServiceProvider.GetService<ICommandHandler<TCommand, TResult>>();
		if (handler == null)
		{
			throw CommandProcessorException.CommandHandlerNotRegistered<TCommand, TResult>();
		}

		return handler;
	}
}
