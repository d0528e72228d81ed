/*
 * Carries an issued token with its tenant and organization, the access level it grants, the files,
 * folders and paths it covers, and an optional expiry; it holds no logic.
 */
using System.Collections.Generic;
using ALTEVO.ContentManager.Contracts.Primitives;
using ALTEVO.Core.Multitenancy.Contracts;

namespace ALTEVO.ContentManager.Contracts
{
    public class AccessTokenModel
    {
        public string Token { get; set; }
        public string TenantId { get; set; }
        public string OrganizationId { get; set; }
        /// <summary>
        /// Use <see cref="AllowedAccessLevel"/> instead
        /// </summary>
        [System.Obsolete("Prefer use AllowedAccessLevel property")]
        public ContentAccess AllowedAccess { get; set; }
        /// <summary>
        /// The obsolete AllowedAccess beside this is a separate property, and neither one is
        /// derived from the other.
        /// </summary>
        public DataAccessLevel AllowedAccessLevel { get; set; }
        public IList<string> FileIds { get; set; }
        public IList<string> FolderIds { get; set; }
        public IList<string> Paths { get; set; }
        public System.DateTime? ExpiresOn { get; set; }
    }
}
