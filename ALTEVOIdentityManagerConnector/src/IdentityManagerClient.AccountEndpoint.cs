using ALTEVO.IdentityManager.Contracts;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.IdentityManager.Contracts.Filters;
using ALTEVO.Core.Paging.Contracts;

namespace ALTEVO.IdentityManager.Connector;

public partial class IdentityManagerClient : IIdentityManagerClientAccountEndpoint
{
}
