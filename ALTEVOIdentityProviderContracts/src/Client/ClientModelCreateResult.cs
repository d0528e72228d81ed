namespace ALTEVO.IdentityProvider.Contracts.Client;

/// <summary>
/// Old Id and Secret names only read the new properties, so they never hold values of their own.
/// </summary>
public class ClientModelCreateResult : ClientModelBase
{
    /// <summary>
    /// Use ClientId instead.
    /// </summary>
    [Obsolete("Use ClientId instead.")]
    public string Id => ClientId;

    public string ClientId { get; set; }

    /// <summary>
    /// Use ClientSecret instead.
    /// </summary>
    [Obsolete("Use ClientSecret instead.")]
    public string Secret => ClientSecret;

    public string ClientSecret { get; set; }
}
