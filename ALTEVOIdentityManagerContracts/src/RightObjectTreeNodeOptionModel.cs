/*
 * One option reference on a tree node: its id and options type.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public class RightObjectTreeNodeOptionModel
    {
        public string Id { get; set; }
        public string OptionsType { get; set; }
    }
}
