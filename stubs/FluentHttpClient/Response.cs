// Stand-in for Pathoschild.Http.FluentClient (IResponse, ApiException, IRetryConfig), which is
// not served here.
using System.Net;
using Newtonsoft.Json;

namespace Pathoschild.Http.Client;

public interface IResponse
{
    bool IsSuccessStatusCode { get; }

    HttpStatusCode Status { get; }

    HttpResponseMessage Message { get; }

    /// <summary>The body read as JSON into T (default for an empty body).</summary>
    Task<T> As<T>();

    Task<string> AsString();
}

internal sealed class Response : IResponse
{
    private string content;

    internal Response(HttpResponseMessage message) => Message = message;

    public bool IsSuccessStatusCode => Message.IsSuccessStatusCode;

    public HttpStatusCode Status => Message.StatusCode;

    public HttpResponseMessage Message { get; }

    public async Task<T> As<T>()
    {
        var json = await AsString();
        return string.IsNullOrWhiteSpace(json) ? default : JsonConvert.DeserializeObject<T>(json);
    }

    public async Task<string> AsString() => content ??= Message.Content == null ? string.Empty : await Message.Content.ReadAsStringAsync();
}

/// <summary>An HTTP answer without a success status.</summary>
public class ApiException : Exception
{
    public ApiException(IResponse response, string message, Exception innerException = null)
        : base(message, innerException)
    {
        Response = response;
    }

    public IResponse Response { get; }

    public HttpStatusCode Status => Response.Status;

    public HttpResponseMessage ResponseMessage => Response.Message;
}

public interface IRetryConfig
{
    int MaxRetries { get; }

    /// <summary>Whether to send again; the response is null when the request failed without one.</summary>
    bool ShouldRetry(HttpResponseMessage response);

    TimeSpan GetDelay(int attempt, HttpResponseMessage response);
}

public class RetryConfig : IRetryConfig
{
    private readonly Func<HttpResponseMessage, bool> shouldRetry;
    private readonly Func<int, HttpResponseMessage, TimeSpan> getDelay;

    public RetryConfig(int maxRetries, Func<HttpResponseMessage, bool> shouldRetry, Func<int, HttpResponseMessage, TimeSpan> getDelay)
    {
        MaxRetries = maxRetries;
        this.shouldRetry = shouldRetry;
        this.getDelay = getDelay;
    }

    public int MaxRetries { get; }

    public bool ShouldRetry(HttpResponseMessage response) => shouldRetry(response);

    public TimeSpan GetDelay(int attempt, HttpResponseMessage response) => getDelay(attempt, response);
}
