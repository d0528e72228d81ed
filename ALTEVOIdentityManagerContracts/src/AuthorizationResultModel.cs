/*
 * Outcome of an authorization check: whether access was granted, the requirement evaluated and a
 * reason text.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using ALTEVO.Core.Identity.Authorization;

    public class AuthorizationResultModel
    {
        public bool AccessGranted { get; set; }
        public RightObjectAuthorizationRequirement Requirement { get; set; }
        public string Reason { get; set; }
    }
}
