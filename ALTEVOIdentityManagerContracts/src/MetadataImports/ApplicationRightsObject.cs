using ALTEVO.Core.Localization;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityManager.Contracts.MetadataImports
{
    /// <summary>
    /// Defines application right object that represents visual tree item (link to rights object by code).
    /// </summary>
    public class ApplicationRightsObject
    {
        /// <summary>
        /// Defines your application code for whose right objects have to be loaded and creates navigation tree.
        /// </summary>
        [Required]
        public string Code { get; set; }

        /// <summary>
        /// Defines a parent code. When set, navigation parent of this item will be set to another one. 
        /// </summary>
        public string? ParentCode { get; set; }

        /// <summary>
        /// Defines default value of application's UI element.
        /// </summary>
        public LocalizedValue<string> Name { get; set; }

        /// <summary>
        /// Defines localization value of application's UI element.
        /// </summary>
        public LocalizedValue<string>? Description { get; set; }

        /// <summary>
        /// Defines options that will be attached to the right object.
        /// </summary>
        public ICollection<RightsObjectOptionsModelCreate>? Options { get; set; }

    }
}
