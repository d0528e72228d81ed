using ALTEVO.Core.Localization;

namespace ALTEVO.IdentityManager.Contracts.Navigation
{
    /// <summary>
    /// Runtime navigation item returned to clients; Children makes it recursive, so consumers walk
    /// it as a tree.
    /// </summary>
    public class NavigationItemModel
    {
        /// <summary>
        /// Defines kontrakt path in Root or relative in Parent navigation items.
        /// </summary>
        public string Path { get; set; }
        /// <summary>
        /// Defines localization value of application's navigation item.
        /// </summary>
        public string Name { get; set; }
        /// <summary>
        /// Defines localization value of application's navigation item.
        /// </summary>
        public LocalizedValue<string> NameLocalization { get; set; }
        /// <summary>
        /// Defines description of application's navigation item.
        /// </summary>
        public string Description { get; set; }
        /// <summary>
        /// Defines application's navigation item icon url.
        /// </summary>
        public string IconUrl { get; set; }
        /// <summary>
        /// Inform navigation component, if menu item has layout separator.
        /// </summary>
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
        /// Defines menu item children.
        /// </summary>
        public IList<NavigationItemModel> Children { get; set; }
    }
}
