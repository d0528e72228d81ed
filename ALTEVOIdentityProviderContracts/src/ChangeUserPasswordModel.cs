/*
 * Holds the new password, which validation requires and marks as password-type input.
 */
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityProvider.Contracts;

public class ChangeUserPasswordModel
{
    [Required]
    [DataType(DataType.Password)]
    public string Password { get; set; }
}
