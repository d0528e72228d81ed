using ALTEVO.Core.ApiConnector;
using Microsoft.Extensions.Logging;
using ALTEVO.IdentityManager.Connector.Options;
using Microsoft.Extensions.Options;
using Pathoschild.Http.Client;

namespace ALTEVO.IdentityManager.Connector;

/// <summary>
/// Basic Identity Manager client implementation.
/// </summary>
public partial class IdentityManagerClient : SecuredApiClientBase<IdentityManagerClientOptions, IConnectorTokenProvider>, IIdentityManagerClient
{
}
