/*
 * Exercises SecuredApiClientBase through ItemsClient, a small connector, against LocalServer
 * instances that record each request and answer with the status and body that a lambda picks. Each
 * ItemsClient method awaits AddAuthenticationAndHeaders to attach the token and the provider
 * headers, then sets options and the cancellation token, and hands the request to a base helper or
 * to As<T>. Tests use either ClientTokenProvider, which fetches a client-credentials token from a
 * second LocalServer, or FixedToken, which needs no token server.
 */
using System.Net;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.ApiConnector.Extensions;
using ALTEVO.Core.ApiConnector.Options;
using ALTEVO.Core.ApiConnector.TokenProviders;
using ALTEVO.Core.Identity.Options;
using ALTEVO.Core.Multitenancy;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using Microsoft.Extensions.Logging.Abstractions;
using Pathoschild.Http.Client;
using Xunit;

namespace ALTEVOCore.Tests;

public class ApiConnectorTests
{
    public class ItemModel
    {
        public string Id { get; set; }
        public string Name { get; set; }
    }

    // A connector written the way the connector parts write theirs.
    private sealed class ItemsClient : SecuredApiClientBase<ApiClientOptions<ItemsClient>, IConnectorTokenProvider>
    {
        public ItemsClient(string baseUrl, IConnectorTokenProvider tokenProvider, params IRequestHeaderProvider[] headerProviders)
            : base(new ApiClientOptions<ItemsClient> { BaseUrl = baseUrl }, NullLogger.Instance, tokenProvider, headerProviders)
        {
        }

        /// <summary>
        /// Every request path starts with this prefix, so the server records paths beginning with
        /// /api/v1.
        /// </summary>
        protected override string ApiVersionPrefix => "api/v1";

        public async Task<CollectionResult<ItemModel>> GetItemsAsync(PagingFilter pagingFilter, CancellationToken ct = default)
        {
            // Client.GetAsync only builds the request, which is sent when awaited later.
            // AddAuthenticationAndHeaders is awaited first because obtaining the token may call
            // the token endpoint.
            var request = (await AddAuthenticationAndHeaders(Client.GetAsync($"{ApiVersionPrefix}/Items"), ct))
                .WithCancellationToken(ct);
            // Turns the filter's properties into query arguments, so Offset 20 and Limit 10 give
            // ?Offset=20&Limit=10.
            request = request.WithArguments(pagingFilter);
            return await request.As<CollectionResult<ItemModel>>();
        }

        public async Task<ItemModel> GetItemAsync(string id, bool acceptNotFound, CancellationToken ct = default)
        {
            // The id is escaped so that characters such as a slash stay inside one path segment.
            var request = (await AddAuthenticationAndHeaders(Client.GetAsync($"{ApiVersionPrefix}/Items/{Uri.EscapeDataString(id)}"), ct))
                .WithOptions(acceptNotFound)
                .WithCancellationToken(ct);
            // Returns null for a 404 when acceptNotFound is true. Otherwise a 404 throws
            // ApiException carrying the service's text, as the not-found test shows.
            return await GetSingleResultAsync<ItemModel>(request, acceptNotFound, ct);
        }

        public async Task<bool> DeleteItemAsync(string id, CancellationToken ct = default)
        {
            var request = (await AddAuthenticationAndHeaders(Client.DeleteAsync($"{ApiVersionPrefix}/Items/{Uri.EscapeDataString(id)}"), ct))
                .WithOptions(false)
                .WithCancellationToken(ct);
            // A success maps to true and a 404 to false; any other error status throws
            // ApiException.
            return await GetDeleteResultAsync(request, ct);
        }

        public async Task<ItemModel> GetItemWithRetryAsync(string id, CancellationToken ct = default)
        {
            // AddDefaultRetryPolicy resends after a 503 but not after a 400. Because
            // ignoreHttpErrors is false, the final error status throws.
            var request = (await AddAuthenticationAndHeaders(Client.GetAsync($"{ApiVersionPrefix}/Items/{id}"), ct))
                .WithOptions(ignoreHttpErrors: false)
                .WithCancellationToken(ct).AddDefaultRetryPolicy();
            return await request.As<ItemModel>();
        }
    }

    private sealed class TraceHeader : IRequestHeaderProvider
    {
        public IEnumerable<KeyValuePair<string, string>> GetHeaders() => new[] { new KeyValuePair<string, string>("x-trace-id", "trace-1") };
    }

    /// <summary>
    /// Returns the same token on every call and never contacts a token server.
    /// </summary>
    private sealed class FixedToken(string token) : IConnectorTokenProvider
    {
        public Task<string> GetAccessTokenAsync(CancellationToken ct = default) => Task.FromResult(token);
    }

    private static IConnectorTokenProvider TokenProviderFor(string authority, string tenantId)
    {
        // The tenant id fills both TenantInfo arguments and reaches the token request as
        // acr_values tenant:<id>.
        var tenantContext = new TenantContext { Tenant = new TenantInfo(tenantId, tenantId) };
        var options = Microsoft.Extensions.Options.Options.Create(new SsoAuthOptions { Authority = authority, ClientId = "svc", ClientSecret = "secret" });
        return new ClientTokenProvider(options, tenantContext);
    }

    [Fact]
    public async Task ListCall_GetsClientTokenOnce_ThenSendsBearerHeadersAndPaging()
    {
        // Each token response carries a new random token, so equal Authorization headers on both
        // calls prove the token was cached and not fetched twice.
        using var sso = new LocalServer((req, body) => (200, "{\"access_token\":\"tok-" + Guid.NewGuid().ToString("N") + "\",\"expires_in\":3600}"));
        using var api = new LocalServer((req, body) => (200, "{\"items\":[{\"id\":\"1\",\"name\":\"A\"}],\"totalCount\":41}"));
        var client = new ItemsClient(api.Url, TokenProviderFor(sso.Url, "tenant-7"), new TraceHeader());

        var page = await client.GetItemsAsync(new PagingFilter { Offset = 20, Limit = 10 });
        await client.GetItemsAsync(new PagingFilter());

        Assert.Equal(41, page.TotalCount);
        Assert.Equal("A", Assert.Single(page.Items).Name);
        // One token request serves both service calls.
        var tokenRequest = Assert.Single(sso.Requests);
        Assert.Equal("/connect/token", tokenRequest.Path);
        Assert.Contains("grant_type=client_credentials", tokenRequest.Body);
        // The colon in the acr value is form-encoded as %3A.
        Assert.Contains("acr_values=tenant%3Atenant-7", tokenRequest.Body);
        Assert.All(api.Requests, r => Assert.StartsWith("Bearer tok-", r.Authorization));
        Assert.Equal(api.Requests[0].Authorization, api.Requests[1].Authorization);
        Assert.Equal("/api/v1/Items?Offset=20&Limit=10", api.Requests[0].Path);
        Assert.Equal("trace-1", api.Requests[0].Headers["x-trace-id"]);
    }

    [Fact]
    public async Task TokenEndpointRefusal_Throws_AndNoServiceCallIsMade()
    {
        using var sso = new LocalServer((req, body) => (400, "{\"error\":\"invalid_client\"}"));
        using var api = new LocalServer((req, body) => (200, "{}"));
        var client = new ItemsClient(api.Url, TokenProviderFor(sso.Url, "tenant-8"));

        // The refusal surfaces as HttpRequestException with the token endpoint's error text,
        // raised before any service request is sent.
        var ex = await Assert.ThrowsAsync<HttpRequestException>(() => client.GetItemAsync("1", false));
        Assert.Contains("invalid_client", ex.Message);
        Assert.Empty(api.Requests);
    }

    [Fact]
    public async Task NotFound_IsNullOnlyWhenAccepted_OtherwiseApiExceptionWithServiceText()
    {
        using var api = new LocalServer((req, body) => (404, "{\"detail\":\"no item 9\"}"));
        var client = new ItemsClient(api.Url, new FixedToken("t"));

        Assert.Null(await client.GetItemAsync("9", acceptNotFound: true));
        var ex = await Assert.ThrowsAsync<ApiException>(() => client.GetItemAsync("9", acceptNotFound: false));
        Assert.Equal(HttpStatusCode.NotFound, ex.Status);
        Assert.Contains("no item 9", ex.Message);
    }

    [Fact]
    public async Task Delete_NotFoundIsFalse_ServerErrorThrows()
    {
        // Routes by the end of the path: /gone answers 404, /ok answers 204, and anything else
        // answers 500.
        using var api = new LocalServer((req, body) => req.Url.AbsolutePath.EndsWith("/gone") ? (404, "") : req.Url.AbsolutePath.EndsWith("/ok") ? (204, "") : (500, "boom"));
        var client = new ItemsClient(api.Url, new FixedToken("t"));

        Assert.True(await client.DeleteItemAsync("ok"));
        Assert.False(await client.DeleteItemAsync("gone"));
        var ex = await Assert.ThrowsAsync<ApiException>(() => client.DeleteItemAsync("bad"));
        Assert.Equal(HttpStatusCode.InternalServerError, ex.Status);
    }

    [Fact]
    public async Task DefaultRetryPolicy_SendsAgainAfterUnavailable_ButNotAfterBadRequest()
    {
        var calls = 0;
        // Interlocked counts requests to paths other than /bad. Only the first of them gets 503,
        // so a single retry then succeeds.
        using var api = new LocalServer((req, body) => req.Url.AbsolutePath.EndsWith("/bad") ? (400, "bad") : (Interlocked.Increment(ref calls) == 1 ? (503, "") : (200, "{\"id\":\"5\"}")));
        var client = new ItemsClient(api.Url, new FixedToken("t"));

        Assert.Equal("5", (await client.GetItemWithRetryAsync("5")).Id);
        // Two requests reached the server: the 503 and the retried 200.
        Assert.Equal(2, calls);
        await Assert.ThrowsAsync<ApiException>(() => client.GetItemWithRetryAsync("bad"));
        // The 400 is sent only once, which shows it is not retried.
        Assert.Single(api.Requests, r => r.Path.EndsWith("/bad"));
    }

    [Fact]
    public async Task ApiClientHelper_HandsTheServiceErrorTextToTheCaller()
    {
        using var api = new LocalServer((req, body) => (409, "{\"detail\":\"code already used\"}"));
        var client = new ItemsClient(api.Url, new FixedToken("t"));

        // The helper catches the ApiException and builds the caller's exception from the service's
        // detail text and the original exception.
        var ex = await Assert.ThrowsAsync<InvalidOperationException>(() => client.GetResultOrThrowErrorWithDetailsAsync(
            () => client.GetItemAsync("1", false), (msg, apiEx) => new InvalidOperationException(msg, apiEx)));
        Assert.Contains("code already used", ex.Message);
        Assert.IsType<ApiException>(ex.InnerException);
    }
}
