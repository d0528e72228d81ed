/*
 * Input for a new right object group: a code and a localized name.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using ALTEVO.Core.Localization;

    public class RightObjectGroupModelCreate
    {
        public string Code { get; set; }
        public LocalizedValue<string> Name { get; set; }
    }
}
