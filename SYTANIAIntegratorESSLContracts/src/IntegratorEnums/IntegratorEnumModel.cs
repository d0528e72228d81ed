/*
 * Code-list entry with localized name and short name, keyed by a string id and tagged with the
 * lookup type it belongs to.
 */
using SYTANIA.IntegratorESSL.Contracts.Enums;
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.Core.Localization;

namespace SYTANIA.IntegratorESSL.Contracts.IntegratorEnums
{
    public class IntegratorEnumModel : EntityModel<string>
    {
        /// <summary>
        /// Code and EnumType have protected setters, so only this class or a derived one can set
        /// them.
        /// </summary>
        public string Code { get; protected set; }
        /// <summary>
        /// Order is a long here but an int in the summary model.
        /// </summary>
        public long Order { get; set; }
        public LookupTypeEnum EnumType { get; protected set; }
        public LocalizedValue<string> Name { get; set; }
        public LocalizedValue<string> Shortname { get; set; }
        public bool IsActive { get; set; }
        public bool IsDefault { get; set; }
    }
}
