/*
 * Full folder model; it adds nothing to the shared folder fields.
 */
namespace ALTEVO.ContentManager.Contracts
{
    public class FolderModel : FolderModelBase
    {
    }
}
