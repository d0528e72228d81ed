/*
 * Update request for a folder attribute that carries only the inherited Code and Value.
 */
namespace ALTEVO.ContentManager.Contracts
{
    public class FolderAttributeModelUpdate : FileSystemAttributeModelBase
    {
    }
}
