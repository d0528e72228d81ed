/*
 * Registration outcome: user id, new-account flag, optional error type and data, and
 * OnlyTenantAssigned.
 */
namespace ALTEVO.IdentityManager.Contracts.CommandResults
{
    public class AccountRegistered
    {
        public string? UserId { get; set; }
        public bool NewAccount { get; set; }
        public string? ErrorType { get; set; }
        public string? ErrorData { get; set; }
        public bool OnlyTenantAssigned { get; set; }
    }
}
