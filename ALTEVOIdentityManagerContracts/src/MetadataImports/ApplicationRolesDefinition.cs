using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityManager.Contracts.MetadataImports
{
    /// <summary>
    /// Role import for one application; ObsoleteRoles lists roles to remove alongside the new set.
    /// </summary>
    public class ApplicationRolesDefinition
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
        /// Defines application's roles.
        /// </summary>
        [Required]
        public ICollection<ApplicationRole> Roles { get; set; }

        /// <summary>
        /// Defines file for completely deleting of obsolete roles.
        /// </summary>
        public ICollection<ApplicationObsoleteRole>? ObsoleteRoles { get; set; }
    }
}
