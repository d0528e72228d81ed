using ALTEVO.Core.Localization;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityManager.Contracts.MetadataImports
{
    /// <summary>
    /// Defines application definition for UI tree data structure.
    /// </summary>
    public class ApplicationFrontendVisualTreeDefinition
    {
        /// <summary>
        /// Defines application kontrakt application code for whose navigation items will be imported.
        /// </summary>
        [Required]
        public string ApplicationCode { get; set; }

        /// <summary>
        /// Defines application UI tree (recursive).
        /// </summary>
        public IList<ApplicationFrontendVisualTreeNodeDefinition> Nodes { get; set; }
    }

    /// <summary>
    /// Defines application definition for UI tree node.
    /// </summary>
    public class ApplicationFrontendVisualTreeNodeDefinition
    {
        /// <summary>
        /// Defines unique UI element code (e.g. AccountManagement.Sales.Opportunities).
        /// </summary>
        [Required]
        public string Code { get; set; }

        /// <summary>
        /// Defines localization value of application's UI element.
        /// </summary>
        public LocalizedValue<string> Name { get; set; }

        /// <summary>
        /// Defines localization for the description of application's UI element.
        /// </summary>
        public LocalizedValue<string> Description { get; set; }

        /// <summary>
        /// Defines options of the UI element that will be attached to the right object.
        /// </summary>
        public RightsObjectUIElementOptionsModelCreate Options { get; set; }

        /// <summary>
        /// Defines application's UI element children.
        /// </summary>
        public IList<ApplicationFrontendVisualTreeNodeDefinition> Nodes { get; set; }
    }
}
