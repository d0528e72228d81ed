// Stand-in for Pathoschild.Http.FluentClient (IRequest and its extensions), which is not served
// here. A request collects arguments, headers, body and options, and is sent each time it is
// awaited or read (As..., AsResponse, AsMessage, AsString).
using System.Collections;
using System.Globalization;
using System.Net.Http.Headers;
using System.Runtime.CompilerServices;
using System.Text;
using Newtonsoft.Json;

namespace Pathoschild.Http.Client;

public interface IRequest
{
    IRequest WithArgument(string key, object value);

    /// <summary>Adds the public properties of an object (or the pairs of a dictionary) as query arguments.</summary>
    IRequest WithArguments(object arguments);

    IRequest WithBody(Func<IBodyBuilder, HttpContent> body);

    IRequest WithHeader(string key, string value);

    IRequest WithAuthentication(string scheme, string parameter);

    IRequest WithOptions(RequestOptions options);

    IRequest WithRetryConfig(IRetryConfig config);

    IRequest WithCancellationToken(CancellationToken cancellationToken);

    Task<IResponse> AsResponse();

    Task<HttpResponseMessage> AsMessage();

    Task<T> As<T>();

    Task<string> AsString();

    TaskAwaiter<IResponse> GetAwaiter();
}

/// <summary>Makes request bodies.</summary>
public interface IBodyBuilder
{
    /// <summary>The model as JSON.</summary>
    HttpContent Model<T>(T body);
}

public class RequestOptions
{
    /// <summary>False (the default): a response without a success status throws an ApiException.</summary>
    public bool? IgnoreHttpErrors { get; set; }

    /// <summary>True (the default): arguments whose value is null are left out.</summary>
    public bool? IgnoreNullArguments { get; set; }
}

public static class RequestExtensions
{
    public static IRequest WithBody<T>(this IRequest request, T body) => request.WithBody(b => b.Model(body));

    /// <summary>
    /// Sets the options. Besides ignoreHttpErrors, the code names the same switch in other ways:
    /// acceptNotFound, allowAnyHttpStatus and ignoreStatusCode mean ignoreHttpErrors;
    /// interpretNotSuccessAsError, throwExceptionOnError, throwExceptions and throwOnError mean its opposite.
    /// </summary>
    public static IRequest WithOptions(this IRequest request, bool? ignoreHttpErrors = null, bool? ignoreNullArguments = null,
        bool? acceptNotFound = null, bool? allowAnyHttpStatus = null, bool? ignoreStatusCode = null,
        bool? interpretNotSuccessAsError = null, bool? throwExceptionOnError = null, bool? throwExceptions = null, bool? throwOnError = null)
    {
        var throwing = interpretNotSuccessAsError ?? throwExceptionOnError ?? throwExceptions ?? throwOnError;
        var ignore = ignoreHttpErrors ?? acceptNotFound ?? allowAnyHttpStatus ?? ignoreStatusCode ?? (throwing == null ? null : !throwing);
        return request.WithOptions(new RequestOptions { IgnoreHttpErrors = ignore, IgnoreNullArguments = ignoreNullArguments });
    }

    public static IRequest WithBearerAuthentication(this IRequest request, string token) => request.WithAuthentication("Bearer", token);
}

internal sealed class Request : IRequest, IBodyBuilder
{
    private readonly FluentClient client;
    private readonly HttpMethod method;
    private readonly string resource;
    private readonly List<KeyValuePair<string, object>> arguments = new();
    private readonly List<KeyValuePair<string, string>> headers = new();
    private AuthenticationHeaderValue authorization;
    private Func<IBodyBuilder, HttpContent> body;
    private bool ignoreHttpErrors;
    private bool ignoreNullArguments = true;
    private IRetryConfig retryConfig;
    private CancellationToken cancellationToken;

    internal Request(FluentClient client, HttpMethod method, string resource)
    {
        this.client = client;
        this.method = method;
        this.resource = resource;
    }

    public IRequest WithArgument(string key, object value)
    {
        arguments.Add(new KeyValuePair<string, object>(key, value));
        return this;
    }

    public IRequest WithArguments(object values)
    {
        if (values is IDictionary dictionary)
        {
            foreach (DictionaryEntry entry in dictionary) WithArgument(Convert.ToString(entry.Key, CultureInfo.InvariantCulture), entry.Value);
        }
        else if (values != null)
        {
            foreach (var property in values.GetType().GetProperties(System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.Instance).Where(p => p.CanRead && p.GetIndexParameters().Length == 0))
            {
                WithArgument(property.Name, property.GetValue(values));
            }
        }
        return this;
    }

    public IRequest WithBody(Func<IBodyBuilder, HttpContent> body)
    {
        this.body = body;
        return this;
    }

    public IRequest WithHeader(string key, string value)
    {
        headers.Add(new KeyValuePair<string, string>(key, value));
        return this;
    }

    public IRequest WithAuthentication(string scheme, string parameter)
    {
        authorization = new AuthenticationHeaderValue(scheme, parameter);
        return this;
    }

    public IRequest WithOptions(RequestOptions options)
    {
        if (options?.IgnoreHttpErrors != null) ignoreHttpErrors = options.IgnoreHttpErrors.Value;
        if (options?.IgnoreNullArguments != null) ignoreNullArguments = options.IgnoreNullArguments.Value;
        return this;
    }

    public IRequest WithRetryConfig(IRetryConfig config)
    {
        retryConfig = config;
        return this;
    }

    public IRequest WithCancellationToken(CancellationToken cancellationToken)
    {
        this.cancellationToken = cancellationToken;
        return this;
    }

    /// <summary>
    /// Bodies are always turned into JSON by Json.NET here. The library instead serializes a body
    /// with the client's formatter collection, which callers can change.
    /// </summary>
    public HttpContent Model<T>(T model)
        => new StringContent(JsonConvert.SerializeObject(model), Encoding.UTF8, "application/json");

    public async Task<IResponse> AsResponse()
    {
        var response = new Response(await SendWithRetriesAsync());
        if (!ignoreHttpErrors && !response.IsSuccessStatusCode)
        {
            throw new ApiException(response, $"The API query failed with status code {response.Status}: {response.Message.ReasonPhrase}");
        }
        return response;
    }

    public async Task<HttpResponseMessage> AsMessage() => (await AsResponse()).Message;

    public async Task<T> As<T>() => await (await AsResponse()).As<T>();

    public async Task<string> AsString() => await (await AsResponse()).AsString();

    public TaskAwaiter<IResponse> GetAwaiter() => AsResponse().GetAwaiter();

    private async Task<HttpResponseMessage> SendWithRetriesAsync()
    {
        for (var attempt = 1; ; attempt++)
        {
            HttpResponseMessage response = null;
            try
            {
                response = await client.BaseClient.SendAsync(BuildMessage(), cancellationToken);
            }
            catch (Exception ex) when ((ex is HttpRequestException || ex is TaskCanceledException) && !cancellationToken.IsCancellationRequested
                                        && retryConfig != null && attempt <= retryConfig.MaxRetries && retryConfig.ShouldRetry(null))
            {
            }
            if (response != null && (retryConfig == null || attempt > retryConfig.MaxRetries || !retryConfig.ShouldRetry(response)))
            {
                return response;
            }
            await Task.Delay(retryConfig.GetDelay(attempt, response), cancellationToken);
            response?.Dispose();
        }
    }

    private HttpRequestMessage BuildMessage()
    {
        var query = new StringBuilder();
        foreach (var argument in arguments)
        {
            var values = argument.Value is IEnumerable list && argument.Value is not string ? list.Cast<object>() : new[] { argument.Value };
            foreach (var value in values)
            {
                if (value == null && ignoreNullArguments) continue;
                query.Append(query.Length == 0 ? "" : "&").Append(Uri.EscapeDataString(argument.Key)).Append('=').Append(Uri.EscapeDataString(Format(value)));
            }
        }
        var uri = resource ?? string.Empty;
        if (query.Length > 0) uri += (uri.Contains('?') ? "&" : "?") + query;

        var message = new HttpRequestMessage(method, new Uri(uri, UriKind.RelativeOrAbsolute));
        message.Headers.Accept.Add(new MediaTypeWithQualityHeaderValue("application/json"));
        message.Headers.Authorization = authorization;
        foreach (var header in headers) message.Headers.TryAddWithoutValidation(header.Key, header.Value);
        if (body != null) message.Content = body(this);
        return message;
    }

    private static string Format(object value) => value switch
    {
        null => string.Empty,
        bool b => b ? "true" : "false",
        DateTime d => d.ToString("o", CultureInfo.InvariantCulture),
        DateTimeOffset d => d.ToString("o", CultureInfo.InvariantCulture),
        IFormattable f => f.ToString(null, CultureInfo.InvariantCulture),
        _ => value.ToString()
    };
}
