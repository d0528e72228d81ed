using ALTEVO.Core.Identity.Authorization;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityManager.Contracts.MetadataImports
{
    /// <summary>
    /// Authorization import for one application; DefaultPermissions apply to rights that list no
    /// permissions of their own.
    /// </summary>
    public class ApplicationRoleAuthorizationDefinition
    {
        /// <summary>
        /// Defines your application code for whose right objects have to be loaded and creates navigation tree.
        /// </summary>
        [Required]
        public string ApplicationCode { get; set; }

        /// <summary>
        /// Precise code that defines feature of application (i.e. Account Management).
        /// </summary>
        public string? FeatureCode { get; set; }

        /// <summary>
        /// Version of feature.
        /// </summary>
        public string Version { get; set; }

        /// <summary>
        /// Defines default permissions for all listed rights objects if not overwritten in rights objects definition.
        /// </summary>
        public ICollection<Permission>? DefaultPermissions { get; set; }

        /// <summary>
        /// Defines application authorization for list of roles.
        /// </summary>
        public ICollection<ApplicationRoleAuthorizationModel> Authorizations { get; set; } = [];
    }

    /// <summary>
    /// Rights object referenced by code; null Permissions falls back to the definition defaults.
    /// </summary>
    public class ApplicationRoleAuthorizationItemModel
    {
        [Required]
        public string Code { get; set; }
        public ICollection<Permission>? Permissions { get; set; }
    }

    /// <summary>
    /// Permissions granted to one role, matched by RoleCode.
    /// </summary>
    public class ApplicationRoleAuthorizationModel
    {
        [Required]
        public string RoleCode { get; set; }
        public ICollection<ApplicationRoleAuthorizationItemModel> Rights { get; set; }
    }
}
