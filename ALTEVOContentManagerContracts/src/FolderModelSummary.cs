/*
 * Summary folder model; it has the same fields as FolderModelBase with nothing added.
 */
namespace ALTEVO.ContentManager.Contracts
{
    public class FolderModelSummary : FolderModelBase
    {
    }
}
