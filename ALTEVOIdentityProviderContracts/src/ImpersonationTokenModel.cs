namespace ALTEVO.IdentityProvider.Contracts;

/// <summary>
/// Represents an authentication token with its expiration details.
/// </summary>
/// <remarks>
/// This class is used to store both the access token and its expiration date.
/// </remarks>
public class ImpersonationTokenModel
{
    /// <summary>
    /// Gets or sets the access token used for authentication.
    /// </summary>
    /// <value>
    /// A string containing the JWT or other token format used for API authentication.
    /// </value>
    public string Access_token { get; set; }

    /// <summary>
    /// Gets or sets the expiration time of the access token.
    /// </summary>
    /// <value>
    /// The date and time when the access token will expire.
    /// </value>
    public DateTime Exp { get; set; }
}
