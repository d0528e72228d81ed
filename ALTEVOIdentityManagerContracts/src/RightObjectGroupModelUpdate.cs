/*
 * Update input that changes only the localized name; the code cannot be changed here.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using ALTEVO.Core.Localization;

    public class RightObjectGroupModelUpdate
    {
        public LocalizedValue<string> Name { get; set; }
    }
}
