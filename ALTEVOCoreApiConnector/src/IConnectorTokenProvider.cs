namespace ALTEVO.Core.ApiConnector;

/// <summary>
/// Gives the bearer token a connector sends with its requests.
/// </summary>
public interface IConnectorTokenProvider
{
    /// <summary>
    /// The access token, or null to send the request without one.
    /// </summary>
    Task<string> GetAccessTokenAsync(CancellationToken ct = default);
}
