namespace ALTEVO.Core.Domain
{
    /// <summary>
    /// Organization-scoped entities; a null OrganizationId marks a record shared across
    /// organizations by ApplyOrganizationFilter.
    /// </summary>
    public interface IBaseEntityOrganization : IBaseEntity
    {
        /// <summary>
        /// Gets the organization identifier.
        /// </summary>
        /// <value>The organization identifier.</value>
        string? OrganizationId { get;  }

        /// <summary>
        /// Gets the organization unit identifier.
        /// </summary>
        /// <value>The organization unit identifier.</value>
        string? OrganizationUnitId { get;  }
    }
}
