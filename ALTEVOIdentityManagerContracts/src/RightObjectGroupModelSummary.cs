/*
 * Summary of a right object group that carries both the localized name and one translated name
 * string, with options reduced to id and type.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using ALTEVO.Core.Domain.Contracts;
    using ALTEVO.Core.Localization;
    using System.Collections.Generic;

    public class RightObjectGroupModelSummary : BaseEntityModel<string>
    {
        public string Code { get; set; }
        public LocalizedValue<string> Name { get; set; }

        public string NameTranslated { get; set; }
        public ICollection<RightsObjectGroupOptionsModelSummary> Options { get; set; }
    }
}
