using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityManager.Contracts.MetadataImports
{
    /// <summary>
    /// Result of a built-in rights object import; Error and ErrorMessage are set only on failure.
    /// </summary>
    public class BuiltInRightsObjectImportModel
    {
        /// <summary>
        /// Defines your application code for whose right objects have to be loaded and creates navigation tree.
        /// </summary>
        [Required]
        public string ApplicationCode { get; set; }

        public string? FeatureCode { get; set; }
        public string Version { get; set; }
        public string? Error { get; set; }
        public string? ErrorMessage { get; set; }
    }
}
