#nullable enable
using ALTEVO.Core.ApiConnector;
using ALTEVO.IdentityManager.Connector.Options;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;
using System.Net.Http;

namespace ALTEVO.IdentityManager.Connector;

/// <summary>
/// REST API connector
/// </summary>
public partial class IdentityManagerClient : SecuredApiClientBase<IdentityManagerClientOptions, IConnectorTokenProvider>,
    IIdentityManagerClient,
    IIdentityManagerClientApplicationsEndpoint,
    IIdentityManagerClientAuthorizationEndpoint,
    IIdentityManagerClientRightsObjectGroupsEndpoint,
    IIdentityManagerClientLicensesEndpoint,
    IIdentityManagerClientAccountEndpoint,
    IIdentityManagerClientProcessEndpoint,
    IIdentityManagerClientRightsObjectGroupOptionsEndpoint,
    IIdentityManagerClientRolesEndpoint,
    IIdentityManagerClientTenantRequestsEndpoint
{
}
