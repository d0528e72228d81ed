/*
 * Holds the user id and confirmation code, both required by validation.
 */
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityProvider.Contracts;

public class ConfirmEmailModel
{
    [Required]
    public string Id { get; set; }

    [Required]
    public string Code { get; set; }
}
