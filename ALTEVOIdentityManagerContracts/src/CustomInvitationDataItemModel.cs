/*
 * One string key and value pair of custom invitation data.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public class CustomInvitationDataItemModel
    {
        public string Key { get; set; }
        public string Value { get; set; }
    }
}
