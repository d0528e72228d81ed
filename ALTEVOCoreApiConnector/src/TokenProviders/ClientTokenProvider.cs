/*
 * Tokens and TokenClient are static, so every instance, in any scope, shares one token cache and
 * one HTTP client. A call builds the cache key, returns a cached token that is still valid, and
 * otherwise posts the form, parses the JSON answer and stores the new token.
 */
using System.Collections.Concurrent;
using System.Text.Json;
using ALTEVO.Core.Identity.Options;
using ALTEVO.Core.Multitenancy;
using Microsoft.Extensions.Options;

namespace ALTEVO.Core.ApiConnector.TokenProviders;

/// <summary>
/// A token of the service itself: the client-credentials grant at the sign-in authority
/// ({Authority}/connect/token, SsoAuth ClientId and ClientSecret), for the current tenant
/// (acr_values "tenant:{id}") when there is one. A token is kept per authority, client and tenant
/// and used until 30 s before it expires.
/// </summary>
public class ClientTokenProvider : IConnectorTokenProvider
{
    /// <summary>
    /// Maps the key to the token and its reuse limit. An entry is overwritten by the next fetch and
    /// is never removed.
    /// </summary>
    private static readonly ConcurrentDictionary<string, (string Token, DateTimeOffset ValidUntil)> Tokens = new();
    private static readonly HttpClient TokenClient = new();

    public ClientTokenProvider(IOptions<SsoAuthOptions> options, ITenantContext tenantContext)
    {
        Options = options.Value;
        TenantContext = tenantContext;
    }

    protected SsoAuthOptions Options { get; }

    protected ITenantContext TenantContext { get; }

    public async Task<string> GetAccessTokenAsync(CancellationToken ct = default)
    {
        // Without a context or with an invalid tenant, the id is null. Authority "A" and client
        // "C" then give the key "A|C|", which all tenantless calls share.
        var tenantId = TenantContext != null && TenantContext.IsTenantValid ? TenantContext.TenantId : null;
        var key = $"{Options.Authority}|{Options.ClientId}|{tenantId}";
        // The lookup and the fetch are not atomic. Two callers that miss at once both request a
        // token, and the later store wins.
        if (Tokens.TryGetValue(key, out var cached) && cached.ValidUntil > DateTimeOffset.UtcNow)
        {
            return cached.Token;
        }

        var form = new Dictionary<string, string>
        {
            ["grant_type"] = "client_credentials",
            ["client_id"] = Options.ClientId,
            ["client_secret"] = Options.ClientSecret
        };
        if (!string.IsNullOrEmpty(Options.Audience)) form["scope"] = Options.Audience;
        if (!string.IsNullOrEmpty(tenantId)) form["acr_values"] = $"tenant:{tenantId}";

        var tokenUrl = Options.Authority.TrimEnd('/') + "/connect/token";
        using var response = await TokenClient.PostAsync(tokenUrl, new FormUrlEncodedContent(form), ct);
        var body = await response.Content.ReadAsStringAsync(ct);
        if (!response.IsSuccessStatusCode)
        {
            // Nothing is cached on failure, so the next call asks the authority again.
            throw new HttpRequestException($"The token request to {tokenUrl} failed with status code {(int)response.StatusCode}: {body}", null, response.StatusCode);
        }

        using var json = JsonDocument.Parse(body);
        // An answer without access_token throws here, and nothing is stored.
        var token = json.RootElement.GetProperty("access_token").GetString();
        // A missing or non-integer expires_in counts as 0 s.
        var expiresIn = json.RootElement.TryGetProperty("expires_in", out var e) && e.TryGetInt32(out var seconds) ? seconds : 0;
        // For example, expires_in 3600 gives now + 3570 s. With 0 the limit is already 30 s past,
        // so the token is returned once and never reused.
        Tokens[key] = (token, DateTimeOffset.UtcNow.AddSeconds(expiresIn - 30));
        return token;
    }
}
