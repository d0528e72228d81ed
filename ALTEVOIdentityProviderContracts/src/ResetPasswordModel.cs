/*
 * Carries what a password reset needs: user id, new password and code are required by validation,
 * while Invitation and OriginUrl are optional.
 */
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityProvider.Contracts;

public class ResetPasswordModel
{
    [Required]
    public string UserId { get; set; }

    [Required]
    [DataType(DataType.Password)]
    public string Password { get; set; }

    [Required]
    public string Code { get; set; }

    public string Invitation { get; set; }

    public string OriginUrl { get; set; }
}
