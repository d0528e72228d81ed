namespace ALTEVO.IdentityManager.Contracts.Events
{
    /// <summary>
    /// Integration event between member of role and license.
    /// </summary>
    public interface LicenseRoleMemberChanged
    {
        /// <summary>
        /// Assigned tells whether the account joined or left the role.
        /// </summary>
        public string AccountId { get; set; }
        public string RoleId { get; set; }
        public string? RoleCode { get; set; }
        public string? LicenseId { get; set; }
        public string? LicenseCode { get; set; }
        public bool Assigned { get; set; }
    }
}
