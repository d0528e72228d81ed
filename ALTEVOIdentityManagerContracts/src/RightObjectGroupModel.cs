/*
 * A right object group with a code, a localized name and its polymorphic options, which
 * Newtonsoft.Json reads through the options converter.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using ALTEVO.Core.Domain.Contracts;
    using ALTEVO.Core.Localization;
    using System.Collections.Generic;

    public class RightObjectGroupModel : BaseEntityModel<string>
    {
        public string Code { get; set; }

        public LocalizedValue<string> Name { get; set; }

        public ICollection<RightsObjectGroupOptionsModel> Options { get; set; }
    }
}
