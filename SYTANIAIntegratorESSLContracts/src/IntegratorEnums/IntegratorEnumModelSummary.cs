/*
 * Flat form of a code-list entry: Name and Shortname are plain strings rather than localized
 * values, and every property can be set publicly.
 */
using SYTANIA.IntegratorESSL.Contracts.Enums;

namespace SYTANIA.IntegratorESSL.Contracts.IntegratorEnums
{
    public class IntegratorEnumModelSummary
    {
        public string Code { get; set; }
        public int Order { get; set; }
        public LookupTypeEnum EnumType { get; set; }
        public bool IsActive { get; set; }
        public string Name { get; set; }
        public string Shortname { get; set; }
        public bool IsDefault { get; set; }
    }
}
