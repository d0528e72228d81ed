/*
 * Update request for a file attribute that carries only the inherited Code and Value.
 */
namespace ALTEVO.ContentManager.Contracts
{
    public class FileAttributeModelUpdate : FileSystemAttributeModelBase
    {
    }
}
