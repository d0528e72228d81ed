/*
 * Navigation options of a rights object as read back: path, localized texts, menu position and
 * type, icon, separator flag and dynamic children.
 */
using ALTEVO.Core.Localization;
using ALTEVO.IdentityManager.Contracts.Navigation;

namespace ALTEVO.IdentityManager.Contracts
{
    public class RightsObjectNavigationOptionsModel : RightsObjectOptionsModel
    {
        public string Path { get; set; }
        public LocalizedValue<string> Name { get; set; }
        public LocalizedValue<string> Description { get; set; }
        public int Position { get; set; }
        /// <summary>
        /// Starts null; the ! only quiets nullable warnings.
        /// </summary>
        public string IconUrl { get; set; } = default!;
        public ApplicationMenuType MenuType { get; set; }
        public bool HasSeparator { get; set; } = default!;
        /// <summary>
        /// Nullable, so unset differs from an explicit false.
        /// </summary>
        public bool? ShouldNavigate { get; set; }
        public RightsObjectNavigationOptionsDynamicMenuModel DynamicChildren { get; set; }

    }
}
