/*
 * Navigation options of a right object group: localized names, front-end and backend links, logo,
 * icon, and recommended and visible flags. It is the known type listed on the abstract options
 * base.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using ALTEVO.Core.Localization;

    public class RightsObjectGroupNavigationOptionsModel : RightsObjectGroupOptionsModel
    {
        public LocalizedValue<string> Name { get; set; }
        public LocalizedValue<string> ShortName { get; set; }
        public string Href { get; set; }
        public string BackendHref { get; set; }
        public string Logo { get; set; }
        public string Icon { get; set; }
        public bool IsRecommended { get; set; }
        public bool IsVisible { get; set; }
    }
}
