using System.Security.Claims;

namespace ALTEVO.Core.Domain
{
    /// <summary>
    ///   Represents the base class for business objects belonging to an organization.
    /// </summary>
    public class BaseEntityOrganization<TKey> : BaseEntity<TKey>, IBaseEntityOrganization
    {
        /// <summary>
        /// Public parameterless constructor leaves Id, audit fields and organization identifiers
        /// unset.
        /// </summary>
        public BaseEntityOrganization()
        {
            //This constructor to supports EF Core
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="BaseEntityOrganization{TKey}"/> class.
        /// </summary>
        /// <param name="id">The unique identifier for the entity.</param>
        /// <param name="user">The authenticated user claims principal.</param>
        /// <param name="organizationId">The organization identifier.</param>
        /// <param name="organizationUnitId">The organization unit identifier.</param>
        /// <exception cref="System.ArgumentNullException">Will be thrown is the user argument is null.</exception>
        public BaseEntityOrganization(TKey id, ClaimsPrincipal user, string? organizationId = null, string? organizationUnitId = null) : base(id, user)
        {
            // Null organization values are allowed; the organization filter treats a null
            // OrganizationId as visible to every selection.
            this.OrganizationId = organizationId;
            this.OrganizationUnitId = organizationUnitId;
        }

        /// <summary>
        /// Gets the organization identifier.
        /// </summary>
        /// <value>The organization identifier.</value>
        public string? OrganizationId { get; protected set; }

        /// <summary>
        /// Gets the organization unit identifier.
        /// </summary>
        /// <value>The organization unit identifier.</value>
        public string? OrganizationUnitId { get; protected set; }
    }
}
