/*
 * Solution partner default status; Init is 0, so it is the enum's default.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public enum ApplicationSolutionPartnerDefaultStatus
    {
        Init = 0,
        Started = 1
    }
}
