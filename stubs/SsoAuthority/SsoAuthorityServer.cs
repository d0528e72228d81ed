// Stand-in for the ALTEVO sign-in authority (SSO, an IdentityServer): on 127.0.0.1 it publishes
// its OpenID configuration and signing key, issues RS256 access tokens for the users and clients of
// its data (password and client_credentials grants), and answers the two calls the core code makes:
// POST api/v1/tokens/impersonation and GET api/v1/userOrganizations.
using System.Security.Claims;
using System.Security.Cryptography;
using System.Text.Json;
using System.Text.Json.Nodes;
using Microsoft.AspNetCore.Builder;
using Microsoft.AspNetCore.Hosting;
using Microsoft.AspNetCore.Http;
using Microsoft.Extensions.Logging;
using Microsoft.IdentityModel.JsonWebTokens;
using Microsoft.IdentityModel.Tokens;

namespace SsoAuthority;

public class SsoOrganization { public string Id { get; set; } public string Code { get; set; } }

public class SsoUser
{
    public string UserName { get; set; }
    public string Password { get; set; }
    public string Subject { get; set; }
    public string Locale { get; set; } = "en-US";
    public string TenantId { get; set; }
    public List<SsoOrganization> Organizations { get; set; } = new();
}

public class SsoClient { public string ClientId { get; set; } public string Secret { get; set; } }

public class SsoData
{
    public List<SsoUser> Users { get; set; } = new();
    public List<SsoClient> Clients { get; set; } = new();

    public static SsoData Load(string path) => JsonSerializer.Deserialize<SsoData>(File.ReadAllText(path), new JsonSerializerOptions { PropertyNameCaseInsensitive = true });
}

public class SsoAuthorityServer
{
    private const string NameClaim = "http://schemas.xmlsoap.org/ws/2005/05/identity/claims/name";
    private readonly SsoData _data;
    private readonly RsaSecurityKey _key = new(RSA.Create(2048)) { KeyId = Guid.NewGuid().ToString("N") };
    private WebApplication _app;

    public SsoAuthorityServer(SsoData data) => _data = data;

    public int Port { get; private set; }
    public string Authority => $"http://127.0.0.1:{Port}";

    public void Start(int port)
    {
        var builder = WebApplication.CreateSlimBuilder();
        builder.WebHost.UseUrls($"http://127.0.0.1:{port}");
        builder.Logging.SetMinimumLevel(LogLevel.Warning);
        _app = builder.Build();
        _app.MapGet("/.well-known/openid-configuration", () => Results.Json(new Dictionary<string, object>
        {
            ["issuer"] = Authority,
            ["jwks_uri"] = Authority + "/.well-known/openid-configuration/jwks",
            ["token_endpoint"] = Authority + "/connect/token",
            ["grant_types_supported"] = new[] { "password", "client_credentials" },
            ["id_token_signing_alg_values_supported"] = new[] { "RS256" },
        }));
        _app.MapGet("/.well-known/openid-configuration/jwks", () =>
        {
            var jwk = JsonWebKeyConverter.ConvertFromRSASecurityKey(new RsaSecurityKey(_key.Rsa.ExportParameters(false)) { KeyId = _key.KeyId });
            return Results.Json(new { keys = new[] { new { kty = jwk.Kty, use = "sig", kid = jwk.Kid, e = jwk.E, n = jwk.N, alg = "RS256" } } });
        });
        _app.MapPost("/connect/token", Token);
        _app.MapPost("/api/v1/tokens/impersonation", Impersonate);
        _app.MapGet("/api/v1/userOrganizations", UserOrganizations);
        _app.StartAsync().GetAwaiter().GetResult();
        Port = new Uri(_app.Urls.First()).Port;
    }

    public void Stop() => _app?.StopAsync().GetAwaiter().GetResult();

    /// <summary>An access token for a user of the data, as the password grant issues it.</summary>
    public string IssueUserToken(string userName) => Issue(UserClaims(_data.Users.Single(u => u.UserName == userName)));

    private IResult Token(HttpRequest request)
    {
        var form = request.ReadFormAsync().GetAwaiter().GetResult();
        // The client is only recognised from client_id and client_secret in the form body;
        // IdentityServer also accepts the same pair in an HTTP Basic Authorization header.
        var client = _data.Clients.FirstOrDefault(c => c.ClientId == form["client_id"] && c.Secret == form["client_secret"]);
        if (client == null) return Results.Json(new { error = "invalid_client" }, statusCode: 400);
        var claims = new List<Claim> { new("client_id", client.ClientId) };
        if (form["grant_type"] == "password")
        {
            var user = _data.Users.FirstOrDefault(u => u.UserName == form["username"] && u.Password == form["password"]);
            if (user == null) return Results.Json(new { error = "invalid_grant" }, statusCode: 400);
            claims.AddRange(UserClaims(user));
        }
        else if (form["grant_type"] != "client_credentials") return Results.Json(new { error = "unsupported_grant_type" }, statusCode: 400);
        // No requested scope is read or checked, and the token carries no scope or audience claim,
        // unlike tokens that IdentityServer issues for API scopes.
        return Results.Json(new { access_token = Issue(claims), token_type = "Bearer", expires_in = 3600 });
    }

    private IResult Impersonate(HttpRequest request)
    {
        var caller = Caller(request);
        if (caller == null) return Results.Unauthorized();
        var body = JsonNode.Parse(new StreamReader(request.Body).ReadToEndAsync().GetAwaiter().GetResult());
        var claims = caller.Claims.Where(c => c.Type is not ("exp" or "nbf" or "iat" or "iss" or "tid" or "organizations" or "orgs_codes")).ToList();
        // TokenRequest.Parameters arrives as a list of {Key, Value} pairs
        foreach (var parameter in body?["Parameters"]?.AsArray() ?? new JsonArray())
            claims.Add(new Claim(parameter["Key"].GetValue<string>(), parameter["Value"].GetValue<string>()));
        claims.Add(new Claim("impersonated", "true"));
        return Results.Json(new { access_token = Issue(claims), token_type = "Bearer", expires_in = 3600 });
    }

    private IResult UserOrganizations(HttpRequest request)
    {
        var caller = Caller(request);
        if (caller == null) return Results.Unauthorized();
        var user = _data.Users.FirstOrDefault(u => u.Subject == caller.FindFirst("sub")?.Value);
        return Results.Json(new { items = (user?.Organizations ?? new()).Select(o => new { id = o.Id, code = o.Code }) });
    }

    private static IEnumerable<Claim> UserClaims(SsoUser user)
    {
        yield return new Claim("sub", user.Subject);
        yield return new Claim(NameClaim, user.UserName);
        yield return new Claim("locale", user.Locale);
        if (user.TenantId != null) yield return new Claim("tid", user.TenantId);
        if (user.Organizations.Count > 0)
        {
            yield return new Claim("organizations", string.Join(",", user.Organizations.Select(o => o.Id)));
            yield return new Claim("orgs_codes", string.Join(",", user.Organizations.Select(o => o.Code)));
        }
    }

    private string Issue(IEnumerable<Claim> claims) => new JsonWebTokenHandler().CreateToken(new SecurityTokenDescriptor
    {
        Issuer = Authority,
        Subject = new ClaimsIdentity(claims),
        Expires = DateTime.UtcNow.AddHours(1),
        SigningCredentials = new SigningCredentials(_key, SecurityAlgorithms.RsaSha256),
    });

    private ClaimsIdentity Caller(HttpRequest request)
    {
        var header = request.Headers.Authorization.ToString();
        if (!header.StartsWith("Bearer ")) return null;
        var result = new JsonWebTokenHandler().ValidateTokenAsync(header[7..], new TokenValidationParameters
        {
            ValidIssuer = Authority, ValidateAudience = false, IssuerSigningKey = _key,
        }).GetAwaiter().GetResult();
        return result.IsValid ? result.ClaimsIdentity : null;
    }
}
