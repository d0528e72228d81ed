using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.IdentityManager.Connector.Options;
using ALTEVO.IdentityManager.Contracts;
using ALTEVO.IdentityManager.Contracts.Filters;
using Microsoft.Extensions.Options;
using Pathoschild.Http.Client;

namespace ALTEVO.IdentityManager.Connector;

public partial class IdentityManagerClient : IIdentityManagerClientApplicationsEndpoint
{

}
