using System.Net;
using ALTEVO.Core.ApiConnector.Options;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;

namespace ALTEVO.Core.ApiConnector;

/// <summary>
/// Base of the typed REST clients: a fluent client on the options' BaseUrl, the bearer token of
/// the token provider and the headers of the header providers on each request, and the reading of
/// single results and delete answers.
/// </summary>
public abstract class SecuredApiClientBase<TOptions, TTokenProvider> : IApiClient, IDisposable
    where TOptions : IApiClientOptions
    where TTokenProvider : IConnectorTokenProvider
{
    /// <param name="baseClient">HTTP client to send through; without one a new one is made and disposed with this client.</param>
    /// <param name="manageBaseClient">Whether this client disposes the given baseClient.</param>
    protected SecuredApiClientBase(TOptions options, ILogger logger, TTokenProvider tokenProvider, IEnumerable<IRequestHeaderProvider> headerProviders, HttpClient baseClient = null, bool manageBaseClient = false)
    {
        Options = options;
        Logger = logger;
        TokenProvider = tokenProvider;
        HeaderProviders = headerProviders ?? Array.Empty<IRequestHeaderProvider>();
        BaseClient = baseClient ?? new HttpClient();
        var baseUrl = options?.BaseUrl;
        if (!string.IsNullOrEmpty(baseUrl))
        {
            // The base ends with a slash so that "api/v1/x" is taken relative to the whole base path.
            BaseClient.BaseAddress = new Uri(baseUrl.EndsWith('/') ? baseUrl : baseUrl + "/", UriKind.Absolute);
        }
        Client = new FluentClient(null, BaseClient, baseClient == null || manageBaseClient);
    }

    /// <summary>
    /// The path prefix of the service's API version, e.g. "api/v1".
    /// </summary>
    protected abstract string ApiVersionPrefix { get; }

    protected TOptions Options { get; }

    protected ILogger Logger { get; }

    protected TTokenProvider TokenProvider { get; }

    protected IEnumerable<IRequestHeaderProvider> HeaderProviders { get; }

    protected IClient Client { get; }

    protected HttpClient BaseClient { get; }

    protected Uri BaseAddress => BaseClient.BaseAddress;

    /// <summary>
    /// The full address of a resource path (for logs).
    /// </summary>
    protected Uri CombineUri(string relativeUri)
        => BaseAddress == null ? new Uri(relativeUri, UriKind.RelativeOrAbsolute) : new Uri(BaseAddress, relativeUri);

    /// <summary>
    /// Adds the bearer token of the token provider; without a token the request goes without one.
    /// </summary>
    protected async Task<IRequest> AddAuthentication(IRequest request, CancellationToken ct)
    {
        var token = TokenProvider == null ? null : await TokenProvider.GetAccessTokenAsync(ct);
        return string.IsNullOrEmpty(token) ? request : request.WithBearerAuthentication(token);
    }

    /// <summary>
    /// Adds the bearer token and the headers of every header provider.
    /// </summary>
    protected async Task<IRequest> AddAuthenticationAndHeaders(IRequest request, CancellationToken ct)
    {
        request = await AddAuthentication(request, ct);
        foreach (var header in HeaderProviders.SelectMany(p => p.GetHeaders() ?? Enumerable.Empty<KeyValuePair<string, string>>()))
        {
            request = request.WithHeader(header.Key, header.Value);
        }
        return request;
    }

    /// <summary>
    /// Sends the request and reads one result. 404 gives default when acceptNotFound, otherwise
    /// it throws like any other error status: an ApiException that carries the response body.
    /// </summary>
    protected async Task<T> GetSingleResultAsync<T>(IRequest request, bool acceptNotFound, CancellationToken ct)
    {
        ct.ThrowIfCancellationRequested();
        var response = await SendAsync(request);
        if (response.Status == HttpStatusCode.NotFound && acceptNotFound)
        {
            return default;
        }
        await EnsureSuccessAsync(response);
        return await response.As<T>();
    }

    /// <summary>
    /// Sends a delete: true on success, false when the resource was not found; other error
    /// statuses throw an ApiException that carries the response body.
    /// </summary>
    protected async Task<bool> GetDeleteResultAsync(IRequest request, CancellationToken ct)
    {
        ct.ThrowIfCancellationRequested();
        var response = await SendAsync(request);
        if (response.Status == HttpStatusCode.NotFound)
        {
            return false;
        }
        await EnsureSuccessAsync(response);
        return true;
    }

    public void Dispose()
    {
        Client.Dispose();
        GC.SuppressFinalize(this);
    }

    private static async Task<IResponse> SendAsync(IRequest request)
    {
        try
        {
            return await request.AsResponse();
        }
        catch (ApiException ex)
        {
            // The request did not ignore HTTP errors; its response is judged here all the same.
            return ex.Response;
        }
    }

    private static async Task EnsureSuccessAsync(IResponse response)
    {
        if (!response.IsSuccessStatusCode)
        {
            var content = await response.AsString();
            throw new ApiException(response, $"The API query failed with status code {response.Status}: {content}");
        }
    }
}
