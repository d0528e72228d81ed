using ALTEVO.Core.Identity;

namespace ALTEVO.Core.ApiConnector.TokenProviders;

/// <summary>
/// Forwards the access token of the caller of the current request (the runtime security context).
/// </summary>
public class ConnectorTokenForwardProvider : IConnectorTokenProvider
{
    public ConnectorTokenForwardProvider(IRuntimeContext runtimeContext)
    {
        RuntimeContext = runtimeContext;
    }

    protected IRuntimeContext RuntimeContext { get; }

    public Task<string> GetAccessTokenAsync(CancellationToken ct = default)
        => Task.FromResult(RuntimeContext?.Security?.AccessToken);
}
