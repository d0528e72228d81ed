namespace ALTEVO.IdentityManager.Contracts
{
    /// <summary>
    /// Represents the URL configuration for dynamic menu generation.
    /// </summary>
    public class RightsObjectNavigationOptionsDynamicMenuModel
    {
        /// <summary>
        /// The URL used to build a navigation node's child entries at runtime instead of listing
        /// them statically.
        /// </summary>
        public string Url { get; set; }
    }
}
