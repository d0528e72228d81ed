/*
 * Declares a result that carries an array of role codes.
 */
namespace ALTEVO.IdentityManager.AspNetCore.Authorization
{
    public interface GetValidRolesCommandResult
    {
        string[] Codes { get; set; }
    }
}
