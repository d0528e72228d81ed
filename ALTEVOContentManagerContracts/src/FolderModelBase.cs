/*
 * Shared folder fields: identity, name, parent link, and the Released and Deleted flags; FullName
 * is stored here, not computed.
 */
namespace ALTEVO.ContentManager.Contracts
{
    public class FolderModelBase
    {
        public string Id { get; set; }
        public string Name { get; set; }
        public string FullName { get; set; }
        public string ParentId { get; set; }
        public bool Released { get; set; }
        public bool Deleted { get; set; }
    }
}
