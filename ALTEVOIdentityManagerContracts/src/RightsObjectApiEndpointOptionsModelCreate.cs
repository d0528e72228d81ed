/*
 * Create input for API endpoint options, adding a route and an endpoint type.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public class RightsObjectApiEndpointOptionsModelCreate : RightsObjectOptionsModelCreate
    {
        public string Route { get; set; }
        public ApiEndpointType EndpointType { get; set; }
    }
}
