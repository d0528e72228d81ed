/*
 * Looks up query handlers in the dependency injection container. Either lookup throws a query
 * processor exception naming the query type when no handler is registered.
 */
using System;
using ALTEVO.Core.Processing.Exceptions;
using Microsoft.Extensions.DependencyInjection;

namespace ALTEVO.Core.Processing;

/// <inheritdoc />
public class QueryHandlerProvider : IQueryHandlerProvider
{
	/// <inheritdoc />
	public QueryHandlerProvider(IServiceProvider serviceProvider)
	{
		ServiceProvider = serviceProvider ?? throw new ArgumentNullException(nameof(serviceProvider));
	}

	private IServiceProvider ServiceProvider { get; }
	
	/// <inheritdoc />
	public object GetHandler<TResult>(IQuery<TResult> query)
	{
		// The handler type is built from the query's runtime type, so a query passed as
		// IQuery<TResult> still finds the handler for its concrete class. For a class implementing
		// IQuery<int>, the lookup is for IQueryHandler<thatClass, int>, and the handler is
		// returned as object because that type is known only at runtime.
		var queryType = query.GetType();
		var iQueryHandlerType = typeof(IQueryHandler<,>).MakeGenericType(queryType, typeof(TResult));

		var serviceType = ServiceProvider.GetService(iQueryHandlerType);
		if (serviceType == null)
		{
			throw QueryProcessorException.CreateHandlerNotRegistered(queryType);
		}

		return serviceType;
	}

	/// <inheritdoc />
	public IQueryHandler<TQuery, TResult> GetHandler<TQuery, TResult>() 
		where TQuery : IQuery<TResult>
	{
		// This lookup uses the compile-time TQuery rather than the query's runtime type.
		var handler = ServiceProvider.GetService<IQueryHandler<TQuery, TResult>>();
		if (handler == null)
		{
			throw QueryProcessorException.CreateHandlerNotRegistered(typeof(TQuery));
		}

		return handler;
	}
}
