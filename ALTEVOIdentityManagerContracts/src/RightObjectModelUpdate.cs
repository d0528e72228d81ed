/*
 * Update input for a rights object; GroupId and Code are absent, so this model leaves them out of
 * any change.
 */
using ALTEVO.Core.Localization;

namespace ALTEVO.IdentityManager.Contracts
{
public class RightObjectModelUpdate
{
    public string ParentId { get; set; }
    public LocalizedValue<string> Name { get; set; }
    public LocalizedValue<string> Description { get; set; }
    public string Icon { get; set; }
}
}
