using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityManager.Contracts.MetadataImports
{
    /// <summary>
    /// Import payload of rights objects for one application, optionally scoped to a feature and
    /// version; Rights is required.
    /// </summary>
    public class ApplicationRightsObjectsDefinition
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
        /// Defines application right object that represents visual tree item (link to rights object by code).
        /// </summary>
        [Required]
        public ICollection<ApplicationRightsObject> Rights { get; set; }
    }
}
