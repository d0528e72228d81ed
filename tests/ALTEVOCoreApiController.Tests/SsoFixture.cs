using SsoAuthority;

/// <summary>The sign-in authority stand-in on a free port of 127.0.0.1, with one user and one client.</summary>
public sealed class SsoFixture : IDisposable
{
    public readonly SsoAuthorityServer Server = new(new SsoData
    {
        Users = { new SsoUser { UserName = "alice", Password = "pw", Subject = "u-alice", Locale = "cs-CZ", TenantId = "t-1",
            Organizations = { new SsoOrganization { Id = "o-1", Code = "ACME" }, new SsoOrganization { Id = "o-2", Code = "GLOBEX" } } } },
        Clients = { new SsoClient { ClientId = "orders-api", Secret = "secret" } },
    });

    public SsoFixture() => Server.Start(0);

    public Dictionary<string, string> Settings => new()
    {
        ["SsoAuth:Authority"] = Server.Authority,
        ["SsoAuth:RequireHttpsMetadata"] = "false",
        ["SsoAuth:ClientId"] = "orders-api",
        ["SsoAuth:ClientSecret"] = "secret",
    };

    public void Dispose() => Server.Stop();
}
