using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;

namespace ALTEVO.Core.ApiConnector;

public interface IApiClientHelper
{
    /// <inheritdoc cref="ApiClientHelper.GetResultOrThrowErrorWithDetailsAsync{TResult}(Func{Task{TResult}}, Func{string, ApiException, Exception})"/>
    Task<TResult> GetResultOrThrowErrorWithDetailsAsync<TResult>(Func<Task<TResult>> call, Func<string, ApiException, Exception> createException);
}

/// <summary>
/// Runs a client call; when the service answers with an error status, the message with the
/// status and the service's own error text goes to createException, and the exception it makes
/// is thrown (the ApiException itself when it makes none).
/// </summary>
public static class ApiClientHelper
{
    public static async Task<TResult> GetResultOrThrowErrorWithDetailsAsync<TResult>(Func<Task<TResult>> call, Func<string, ApiException, Exception> createException)
    {
        try
        {
            return await call();
        }
        catch (ApiException ex)
        {
            string details;
            try
            {
                details = await ex.Response.AsString();
            }
            catch (Exception)
            {
                details = null;
            }
            var message = string.IsNullOrWhiteSpace(details) ? $"{(int)ex.Status} {ex.Status}: {ex.Message}" : $"{(int)ex.Status} {ex.Status}: {details}";
            var exception = createException?.Invoke(message, ex);
            if (exception == null) throw;
            throw exception;
        }
    }

    /// <summary>
    /// The same, written on the client whose call it runs.
    /// </summary>
    public static Task<TResult> GetResultOrThrowErrorWithDetailsAsync<TClient, TResult>(this TClient client, Func<Task<TResult>> call, Func<string, ApiException, Exception> createException)
        => GetResultOrThrowErrorWithDetailsAsync(call, createException);
}

internal sealed class ApiClientHelperService : IApiClientHelper
{
    public Task<TResult> GetResultOrThrowErrorWithDetailsAsync<TResult>(Func<Task<TResult>> call, Func<string, ApiException, Exception> createException)
        => ApiClientHelper.GetResultOrThrowErrorWithDetailsAsync(call, createException);
}
