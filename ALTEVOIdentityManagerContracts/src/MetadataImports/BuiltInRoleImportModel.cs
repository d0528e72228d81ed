using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityManager.Contracts.MetadataImports
{
    /// <summary>
    /// Defines adapter for roles.
    /// </summary>
    public class BuiltInRoleImportModel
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
        /// Error and ErrorMessage are left null when the role import succeeds.
        /// </summary>
        public string? Error { get; set; }
        public string? ErrorMessage { get; set; }
    }
}
