using ALTEVO.IdentityManager.Contracts;
using Pathoschild.Http.Client;

namespace ALTEVO.IdentityManager.Connector;

public partial class IdentityManagerClient : IIdentityManagerClientRightsObjectGroupOptionsEndpoint
{
}
