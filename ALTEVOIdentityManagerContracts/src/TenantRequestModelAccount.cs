/*
 * Account entries of a tenant request. Both the read form and the add form inherit the update
 * shape, so adding and updating send the same fields. The read form adds Id, Name and a Role.
 */
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityManager.Contracts
{
    public class TenantRequestModelAccount : TenantRequestModelAccountUpdate
    {
        public string Id { get; set; }
        public string Name { get; set; }
        public RoleCodeNameModel Role { get; set; }
    }

    public class TenantRequestModelAccountAdd : TenantRequestModelAccountUpdate
    {
    }

    public class TenantRequestModelAccountUpdate
    {

        /// <summary>
        /// RoleCode, LanguageCode, FirstName, Surname and Email must be non-empty, while the titles
        /// and Phone are optional.
        /// </summary>
        [Required]
        public string RoleCode { get; set; }
        [Required]
        public string LanguageCode { get; set; }
        public string TitlePre { get; set; }
        [Required]
        public string FirstName { get; set; }
        [Required]
        public string Surname { get; set; }
        public string TitlePost { get; set; }
        [Required]
        public string Email { get; set; }
        public string Phone { get; set; }

        /// <summary>
        /// Gets or sets value indicating whether a welcome invitation email should be sent.
        /// </summary>
        [Required]
        public bool SendWelcomeInvitationEmail { get; set; } = default;
    }
}
