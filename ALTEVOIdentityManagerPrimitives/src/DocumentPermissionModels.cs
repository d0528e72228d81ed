// The document-permission wire models (maker's own, lost): what 006 stores and returns, 035 sends
// and 026 carries with a new file or folder.
using ALTEVO.Core.Identity.Authorization;

namespace ALTEVO.IdentityManager.Primitives.Authorization
{
    /// <summary>The permissions one role has on one document.</summary>
    public class DocumentPermissionModel
    {
        public string DocumentId { get; set; }
        public string RoleCode { get; set; }
        public Permission[] Permissions { get; set; }
    }

    /// <summary>The whole set of a document's permissions: role code → its permissions.</summary>
    public class DocumentPermissionModelSet
    {
        public Dictionary<string, IList<Permission>> RoleCodesWithPermissions { get; set; } = new();
    }

    /// <summary>Adds (replaces) one role's permissions.</summary>
    public class DocumentPermissionModelAdd
    {
        public string RoleCode { get; set; }
        public IList<Permission> Permissions { get; set; } = new List<Permission>();
    }

    /// <summary>Removes one role's permissions.</summary>
    public class DocumentPermissionModelRemove
    {
        public string RoleCode { get; set; }
    }
}
