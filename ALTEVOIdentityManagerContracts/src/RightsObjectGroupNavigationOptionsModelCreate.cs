/*
 * Create-side navigation options with the same fields as the read model. It is the known type
 * declared on the create options base, which has its own JSON converter.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using ALTEVO.Core.Localization;

    public class RightsObjectGroupNavigationOptionsModelCreate : RightsObjectGroupOptionsModelCreate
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
