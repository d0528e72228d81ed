/*
 * A license role with a localized name, trial flag, free-form constraints and optional user limit
 * and count.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using ALTEVO.Core.Localization;
    using System.Collections.Generic;
    using System.ComponentModel.DataAnnotations;

    public class LicenseRoleModel
    {
        public LicenseRoleModel()
        {
            // Constraints starts empty, so the Required check passes unless a caller assigns null;
            // an empty dictionary is accepted.
            Constraints = new Dictionary<string, object>();
        }

        [Required]
        public string RoleCode { get; set; }
        public LocalizedValue<string> RoleName { get; set; }
        public bool IsTrial { get; set; }

        [Required]
        public IDictionary<string, object> Constraints { get; set; }

        public int? UserMaxCount { get; set; }
        public int? UserCount { get; set; }
    }
}
