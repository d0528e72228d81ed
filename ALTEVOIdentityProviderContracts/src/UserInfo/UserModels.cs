// User models of the Identity-Provider API that the connector (009) names but that were missing
// from this part; only the fields their users and the sibling models show.
using ALTEVO.Core.Paging.Contracts.Filters;

namespace ALTEVO.IdentityProvider.Contracts.UserInfo
{
    /// <summary>
    /// GetUserInfoAsync and GetUserInfoFromUserIdentifier read the response body into this model.
    /// When acceptNotFound is true and the service answers 404, both return null instead of an
    /// instance.
    /// </summary>
    public class UserInfoModel
    {
        public string Id { get; set; }
        public string UserName { get; set; }
        public string Email { get; set; }
        public string FirstName { get; set; }
        public string LastName { get; set; }
        /// <summary>
        /// No initializer sets this collection, so it stays null unless the response supplies it.
        /// </summary>
        public ICollection<UserInfoTenantModel> Tenants { get; set; }
    }

    /// <summary>
    /// These are the items of the CollectionResult from GetUserTenantsAsync, which returns the
    /// whole result rather than only its items.
    /// </summary>
    public class UserTenantModel
    {
        public string Id { get; set; }
        public string Name { get; set; }
        public string PersonId { get; set; }
        public string Locale { get; set; }
    }

}

namespace ALTEVO.IdentityProvider.Contracts
{
    public class IdentityUserModelSummary
    {
        public string Id { get; set; }
        public string UserName { get; set; }
        public string Email { get; set; }
        public string FirstName { get; set; }
        public string LastName { get; set; }
        public string PersonId { get; set; }
    }
}

namespace ALTEVO.IdentityProvider.Contracts.Filters
{
    public class UserFilter
    {
        public string UserName { get; set; }
        public string Email { get; set; }
        public string FirstName { get; set; }
        public string LastName { get; set; }
        public string PersonId { get; set; }
    }
}
