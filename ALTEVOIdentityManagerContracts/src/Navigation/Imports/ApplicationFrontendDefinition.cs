using ALTEVO.Core.Localization;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityManager.Contracts.Navigation.Imports
{
    /// <summary>
    /// Defines application navigation with all items (recursive).
    /// </summary>
    public class ApplicationFrontendDefinition
    {
        /// <summary>
        /// Defines application kontrakt application code for whose navigation items will be imported.
        /// </summary>
        [Required]
        public string ApplicationCode { get; set; }
        /// <summary>
        /// Allows to inject additional menu content into client (i.e. report library list in side menu of marketing portal).
        /// </summary>
        public string MenuInjectedContentType { get; set; }
        /// <summary>
        /// Code/property T.B.A. how to assign proper content for different application codes (i.e. Technologies).
        /// </summary>
        public string MenuInjectedContentKey { get; set; }
        /// <summary>
        /// Defines application URL for getting detail (all) items in navigation tree.
        /// </summary>
        public DynamicNavigationItemDefinition DynamicMenu { get; set; }
        /// <summary>
        /// Defines application navigation hierarchy with all child items (if need to use import static nevigation tree).
        /// </summary>
        public List<NavigationItemDefinition> Menu { get; set; }
    }

    /// <summary>
    /// Defines dynamic navigation item definition for items loads dynamic from application endpoint.
    /// </summary>
    public class DynamicNavigationItemDefinition
    {
        /// <summary>
        /// Defines application URL for getting detail (all) items in navigation tree.
        /// </summary>
        [Required]
        public string Url { get; set; }
    }

    /// <summary>
    /// Defines application navigation item definition with useable properties for UI.
    /// </summary>
    public class NavigationItemDefinition
    {
        /// <summary>
        /// Defines kontrakt path in root or relative in parent navigation items.
        /// </summary>
        [Required]
        public string Path { get; set; }

        /// <summary>
        /// Defines unique navigation item code (e.g. AccountManagement.Sales.Opportunities).
        /// </summary>
        public string Code { get; set; }

        /// <summary>
        /// Defines default value of application's navigation item.
        /// </summary>
        [Required]
        public string Name { get; set; }

        /// <summary>
        /// Defines localization value of application's navigation item.
        /// </summary>
        public string Description { get; set; }

        /// <summary>
        /// Defines localization value of application's navigation item.
        /// </summary>
        public LocalizedValue<string> NameLocalization { get; set; }

        /// <summary>
        /// Defines localization for the description of application's navigation item.
        /// </summary>
        public LocalizedValue<string> DescriptionLocalization { get; set; }

        /// <summary>
        /// Defines application's navigation item icon url.
        /// </summary>
        public string IconUrl { get; set; }

        /// <summary>
        /// Inform navigation component, if menu item has layout separator.
        /// </summary>
        [Required]
        public bool HasSeparator { get; set; }

        /// <summary>
        /// Enable navigate inside current windows (default = true).
        /// </summary>
        public bool? ShouldNavigate { get; set; }

        /// <summary>
        /// Defines application part code for navigate from main menu to proper client (i.e. from Admin to Marketing).
        /// </summary>
        public string? ApplicationPartCode { get; set; }

        /// <summary>
        /// Defines full application path for navigation.
        /// </summary>
        public string? ApplicationPath { get; set; }

        /// <summary>
        /// Defines a code for side menu content.
        /// </summary>
        public string? SideMenuCode { get; set; }

        /// <summary>
        /// Defines a link to another service that will provide dynamic navigation.
        /// </summary>
        public DynamicNavigationItemDefinition? DynamicChildren { get; set; }

        /// <summary>
        /// Defines menu item children.
        /// </summary>
        public List<NavigationItemDefinition> Children { get; set; }
    }
}
