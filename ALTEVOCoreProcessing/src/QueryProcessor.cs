using ALTEVO.Core.Processing.Exceptions;
using Microsoft.Extensions.Logging;

namespace ALTEVO.Core.Processing;

/// <summary>
///   Represents a query processor that processes queries using query handlers.
/// </summary>
public class QueryProcessor : IQueryProcessor
{
    private IQueryHandlerProvider QueryHandlerProvider { get; }

    private ILogger<QueryProcessor> Logger { get; }

    /// <summary>
    ///   Public constructor.
    /// </summary>
    public QueryProcessor(IQueryHandlerProvider cmdHandlerProvider,
        ILogger<QueryProcessor> logger)
    {
        QueryHandlerProvider = cmdHandlerProvider ??
                               throw new ArgumentNullException(nameof(cmdHandlerProvider));

        Logger = logger ?? throw new ArgumentNullException(nameof(logger));
    }


    /// <summary>
    ///   Processes the query in the method calling the handler's process query method.
    /// </summary>
    /// <param name="query">The query to process. (Can not be null.)</param>
    /// <param name="cancellationToken">Will signal the process to be canceled if it is requested by this token.</param>
    /// <returns>The execution result of the handler that handled the query.</returns>
    /// <exception cref="ProcessingCoreException">
    ///   When some exception is thrown in the query handler then the exception will transform to <see cref="QueryProcessorException" /> and will be
    ///   thrown.
    /// </exception>
    /// <exception cref="InvalidOperationException">If the commandTYpe isn't registered.</exception>
    /// <exception cref="ALTEVO.Core.Processing.Exceptions.ValidationException">
    ///   When the <paramref name="query" /> fails the validation.
    /// </exception>
    public async Task<QueryResult<TResult>> ProcessAsync<TResult>(IQuery<TResult> query,
        CancellationToken cancellationToken = default)
    {
        // Handler lookup runs outside any try block, so whatever the provider throws for an
        // unregistered query type reaches the caller unwrapped.
        var handler = QueryHandlerProvider.GetHandler(query);
        Type handlerType = handler.GetType();
        var queryType = query.GetType();

        ValidationResult validationResult;
        try
        {
            Logger.LogTrace($"Validate query {queryType.Name} in query handler {handlerType.FullName}.");
            // The dynamic cast makes overload resolution pick the handler method for the query's
            // runtime type at call time, not for the static IQuery<TResult>.
            validationResult =
                await ((dynamic)handler).ValidateAsync((dynamic)query,
                    cancellationToken);
        }
        catch (OperationCanceledException)
        {
            Logger.LogWarning(
                $"Processing of query {queryType.Name} was canceled during validation phase.");
            throw;
        }
        catch (Exception ex)
        {
            // Any other validator failure is wrapped with the query and handler type names; the
            // original stays available as InnerException.
            throw QueryProcessorException.CreateProcessingFailed(queryType, handlerType, ex);
        }

        // Validation must pass before HandleAsync runs; a failed result stops processing and the
        // handler is never called.
        if (!validationResult.Succeeded)
        {
            CommandProcessor.LogValidationErrors(Logger, validationResult.Errors);
            throw new ValidationException(
                $"Validation failed for query {queryType.FullName} in query handler {handlerType.FullName}.",
                validationResult.Errors);
        }

        try
        {
            Logger.LogTrace($"Handle query {queryType.FullName} in query handler {handlerType.FullName}.");
            // A null result from the handler is turned into an exception, so callers never get a
            // null QueryResult.
            return await ((dynamic)handler).HandleAsync((dynamic)query, cancellationToken) ??
                   throw QueryProcessorException.CreateQueryResultCannotBeNull();
        }
        catch (OperationCanceledException)
        {
            Logger.LogWarning(
                $"Processing of query {queryType.Name} was canceled during handling phase.");
            throw;
        }
        catch (Exception ex) when (ex is not QueryProcessorException)
        {
            throw QueryProcessorException.CreateProcessingFailed(queryType, handlerType, ex);
        }
    }
}
