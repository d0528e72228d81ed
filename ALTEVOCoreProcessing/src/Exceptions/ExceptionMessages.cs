/*
 * Holds the message templates for command and query processor exceptions, which their factory
 * methods fill with string.Format.
 */
namespace ALTEVO.Core.Processing.Exceptions;

/// <summary>
///   Contains constants for exceptions messages in the package.
/// </summary>
internal static class ExceptionMessages
{
    /// <summary>
    /// Doubled braces in the interpolated string produce literal {0} and {1}, leaving a template
    /// for string.Format.
    /// </summary>
    public static string CommandProcessingFailed =>
        $"Processing of command failed. CommandType: {{0}}, CommandHandlerType: {{1}}";

    public static string CommandHandlerNotRegistered => "Command handler not registered for command type {0}.";

    public static string ExecutionResultCannotBeNull => "ExecutionResult cannot be null.";

    public static string QueryProcessingFailed =>
        $"Processing of query failed. QueryType: {{0}}, QueryHandlerType: {{1}}";

    public static string QueryHandlerNotRegistered => "Query handler not registered for query type {0}.";

    public static string QueryResultCannotBeNull => "QueryResult cannot be null.";
}
