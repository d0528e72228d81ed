/*
 * Holds the client settings shared by the create, update and full client models; its list
 * properties start empty rather than null. The obsolete Name field is separate from ClientName, so
 * setting one leaves the other unchanged.
 */
using System.Collections.Generic;

namespace ALTEVO.IdentityProvider.Contracts.Client;

public class ClientModelBase
{
    public List<string> Domains { get; set; } = new();

    [Obsolete("Use ClientName instead.")]
    public string Name;
    public string ClientName { get; set; }

    public string Description { get; set; }

    public ClientModelGrantAccess Grants { get; set; }

    /// <summary>
    /// Both lifetimes read as seconds: 2592000 / 86400 = 30 days, and 600 / 60 = 10 minutes.
    /// </summary>
    public int RefreshTokenLifetime { get; set; } = 2592000; // 30 days

    public int AccessTokenLifetime { get; set; } = 600; // 10 min

    public string IntegrationToken { get; set; }

    public List<string> RedirectUris { get; set; } = new();

    public List<string> PostLogoutUris { get; set; } = new();

    public List<string> AllowedScopes { get; set; } = new();
}
