/*
 * Bundles the three create payloads used in an application release: a right object group, its
 * navigation options and an identity provider client model.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using ALTEVO.IdentityProvider.Contracts.Client;

    public class ApplicationReleaseModel
    {
        public RightObjectGroupModelCreate RightObjectGroup { get; set; }

        public RightsObjectGroupNavigationOptionsModelCreate RightsObjectGroupNavigationOptions { get; set; }

        public ClientModelCreate ClientModel { get; set; }
    }
}
