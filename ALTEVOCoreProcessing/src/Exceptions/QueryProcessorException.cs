/*
 * Creates the exceptions QueryProcessor throws, using internal factories because both constructors
 * are private. Validation and handling failures are wrapped by CreateProcessingFailed with the
 * original kept as InnerException. CreateQueryResultCannotBeNull is thrown when a handler returns
 * null. That catch skips QueryProcessorException, so this error is not wrapped again.
 */
#nullable enable

namespace ALTEVO.Core.Processing.Exceptions;

/// <summary>
///   Exception thrown in the <see cref="QueryProcessor" />.
/// </summary>
public sealed class QueryProcessorException : ProcessingCoreException
{
    private QueryProcessorException(string message, Exception? innerException) : base(message,
        innerException)
    {
    }

    private QueryProcessorException(string message) : base(message)
    {
    }

    internal static QueryProcessorException CreateProcessingFailed(Type? queryType,
        Type? handlerType,
        Exception innerException)
    {
        return new QueryProcessorException(
            string.Format(ExceptionMessages.QueryProcessingFailed, queryType?.FullName, handlerType?.FullName),
            innerException);
    }

    /// <summary>
    /// A null queryType leaves the type name in the message empty instead of throwing.
    /// </summary>
    internal static QueryProcessorException CreateHandlerNotRegistered(Type queryType)
    {
        return new QueryProcessorException(
            string.Format(ExceptionMessages.QueryHandlerNotRegistered, queryType?.FullName));
    }

    internal static QueryProcessorException CreateQueryResultCannotBeNull()
    {
        return new QueryProcessorException(ExceptionMessages.QueryResultCannotBeNull);
    }
}
