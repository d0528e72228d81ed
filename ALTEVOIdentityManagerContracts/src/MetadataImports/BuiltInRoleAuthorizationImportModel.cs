using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityManager.Contracts.MetadataImports
{
    /// <summary>
    /// Result of a built-in role authorization import; Error fields are null on success.
    /// </summary>
    public class BuiltInRoleAuthorizationImportModel
    {
        /// <summary>
        /// Defines your application code for whose right objects have to be
        /// loaded and creates navigation tree.
        /// </summary>
        [Required]
        public string ApplicationCode { get; set; }

        public string? FeatureCode { get; set; }
        public string Version { get; set; }
        public string? Error { get; set; }
        public string? ErrorMessage { get; set; }
    }
}
