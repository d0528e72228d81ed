/*
 * Create payload for navigation options. It mirrors the navigation read model field for field, but
 * has no Id and no initializers, so IconUrl starts null and HasSeparator starts false.
 */
using ALTEVO.Core.Localization;
using ALTEVO.IdentityManager.Contracts.Navigation;

namespace ALTEVO.IdentityManager.Contracts
{
    public class RightsObjectNavigationOptionsModelCreate : RightsObjectOptionsModelCreate
    {
        public string Path { get; set; }
        public LocalizedValue<string> Name { get; set; }
        public LocalizedValue<string> Description { get; set; }
        public int Position { get; set; }
        public string IconUrl { get; set; }
        public ApplicationMenuType MenuType { get; set; }
        public bool HasSeparator { get; set; }
        /// <summary>
        /// Null when the caller leaves it unset.
        /// </summary>
        public bool? ShouldNavigate { get; set; }
        public RightsObjectNavigationOptionsDynamicMenuModel DynamicChildren { get; set; }
    }
}
