/*
 * Right object options for an API endpoint, adding a route and an endpoint type.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public class RightsObjectApiEndpointOptionsModel : RightsObjectOptionsModel
    {
        public string Route { get; set; }
        public ApiEndpointType EndpointType { get; set; }
    }
}
