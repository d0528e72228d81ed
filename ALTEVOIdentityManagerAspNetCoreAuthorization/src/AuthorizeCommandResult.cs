/*
 * Declares the outcome of an authorization check: a grant flag and reason.
 */
namespace ALTEVO.IdentityManager.AspNetCore.Authorization
{
    public interface AuthorizeCommandResult
    {
        bool AccessGranted { get; set; }
        string Reason { get; set; }
    }
}
