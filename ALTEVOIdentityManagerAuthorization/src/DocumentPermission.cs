using ALTEVO.Core.Identity;
using ALTEVO.Core.Identity.Authorization;
using ALTEVO.Core.Persistence.Annotations;
using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Security.Claims;

namespace ALTEVO.IdentityManager.Authorization
{
    /// <summary>
    ///  Represents a document (entity) and its associated predefined set of permissions applicable to a specific set
    ///  of subjects (key-value-pairs where the key is the subject type, and value is subject type).
    /// </summary>
    [ApplicationIsolation]
    public class DocumentPermission : ALTEVO.Core.Domain.Entity<string>
    {
        /// <summary>
        /// The array and flag forms are kept in step: each setter writes both, so after any
        /// assignment they describe the same permission set.
        /// </summary>
        private Permission[] _permissions;
        private RequiredPermissions? _permissionFlags;

        public DocumentPermission(Guid id, ClaimsPrincipal user)
            : base(id.ToString())
        {
            if (user == null) throw new ArgumentNullException(nameof(user));

            Touched(user);
        }

        /// <summary>
        /// The id must parse as a Guid, so a non-Guid string throws FormatException; parsing and
        /// reformatting stores it in the same lowercase hyphenated form as the Guid overload.
        /// </summary>
        public DocumentPermission(string id, ClaimsPrincipal user)
            : base(Guid.Parse(id).ToString())
        {
            if (user == null) throw new ArgumentNullException(nameof(user));
           
            Touched(user);
        }

        /// <summary>
        /// Parameterless constructor leaves ModifiedBy and ModifiedOn unset; callers creating a new
        /// entry should use an overload that takes the user.
        /// </summary>
        public DocumentPermission()
        {

        }

        /// <summary>
        /// Application identification for which the document permissions are stored. 
        /// This is also used for application partitioning.
        /// </summary>
        public string ApplicationCode { get; set; }

        /// <summary>
        /// Document identification whose permissions are stored.
        /// </summary>
        [Required]
        public string DocumentId { get; set; }

        /// <summary>
        /// Role identification for which document.
        /// </summary>
        [Required]
        public string RoleCode { get; set; }

        /// <summary>
        /// Null means no permissions were assigned in either form; an empty array maps to flags of
        /// zero, not to null.
        /// </summary>
        public Permission[] Permissions
        {
            get => _permissions ?? ConvertPermissionsToArray(_permissionFlags);
            set
            {
                _permissions = value;
                _permissionFlags = ConvertPermissionsToFlags(value);
            }
        }

        public RequiredPermissions? PermissionFlags
        {
            get => _permissionFlags ?? ConvertPermissionsToFlags(_permissions);
            set
            {
                _permissionFlags = value;
                _permissions = ConvertPermissionsToArray(value);
            }
        }

        /// <summary>
        /// Each Permission value is cast directly to a RequiredPermissions bit, so the two enums
        /// must share numeric values. Duplicates are harmless because OR is idempotent: Read, Read
        /// gives the same flags as Read.
        /// </summary>
        internal static RequiredPermissions? ConvertPermissionsToFlags(Permission[] permissions)
        {
            if (permissions == null)
            {
                return null;
            }
            else
            {
                var flags = (RequiredPermissions)0;
                foreach (var item in permissions)
                {
                    flags |= (RequiredPermissions)item;
                }
                return flags;
            }
        }

        internal static Permission[] ConvertPermissionsToArray(RequiredPermissions? permissions)
        {
            if (!permissions.HasValue)
            {
                return null;
            }
            else
            {
                var array = new List<Permission>();
                // Every defined flag contained in the value is emitted, including a zero-valued
                // member, since HasFlag(0) is always true.
                foreach (RequiredPermissions item in Enum.GetValues(typeof(RequiredPermissions)))
                {
                    if (permissions.Value.HasFlag(item))
                    {
                        array.Add((Permission)item);
                    }
                }
                return array.ToArray();
            }
        }

        public string ModifiedBy { get; private set; }

        public DateTime ModifiedOn { get; private set; }

        /// <summary>
        /// Retrieves the user identification from the instance of <see cref="ClaimsPrincipal"/>.
        /// </summary>
        /// <param name="user">The instance of <see cref="ClaimsPrincipal"/>.</param>
        /// <returns>A string value containing the user identification.</returns>
        protected virtual string GetModifiedByValueFromPrincipal(ClaimsPrincipal user)
        {
            // Fallback order: identity name, then the Name claim, then the client id claim for
            // clients with no user; null when none is present.
            if (!string.IsNullOrEmpty(user.Identity.Name))
            {
                return user.Identity.Name;
            }

            var nameClaimType = user.FindFirst(ClaimTypes.Name);
            if (nameClaimType != null)
            {
                return nameClaimType.Value;
            }

            var clientIdClaimType = user.FindFirst(KnownClaimTypes.ClientId);
            if (clientIdClaimType != null)
            {
                return clientIdClaimType.Value;
            }

            return null;
        }

        /// <summary>
        /// Stamps ModifiedOn in UTC, so stored values do not depend on server time zone.
        /// </summary>
        public virtual void Touched(ClaimsPrincipal user)
        {
            ModifiedBy = GetModifiedByValueFromPrincipal(user);
            ModifiedOn = DateTime.UtcNow;
        }
    }
}
