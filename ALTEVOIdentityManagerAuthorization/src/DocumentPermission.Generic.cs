using ALTEVO.Core.Persistence.Annotations;
using System;
using System.Security.Claims;

namespace ALTEVO.IdentityManager.Authorization
{
    /// <summary>
    ///  Represents a document (entity) and its associated predefined set of permissions applicable to a specific set
    ///  of subjects (key-value-pairs where the key is the subject type, and value is subject type).
    /// </summary>
    [ApplicationIsolation]
    public class DocumentPermission<TEntity> : DocumentPermission
         where TEntity : class, IProtectedEntity
    {
        /// <summary>
        /// Only forwards to the base constructors; TEntity ties the entry to a protected entity
        /// type and adds no state.
        /// </summary>
        public DocumentPermission(Guid id, ClaimsPrincipal user)
            : base(id, user)
        {
        }

        public DocumentPermission(string id, ClaimsPrincipal user)
            : base(id, user)
        {
        }

        public DocumentPermission()
        {

        }
    }
}
