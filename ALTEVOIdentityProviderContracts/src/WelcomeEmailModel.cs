using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityProvider.Contracts;

/// <summary>
/// Model for resending welcome email
/// </summary>
public class WelcomeEmailModel
{
    /// <summary>
    /// The model has only one field, and that return URL is required.
    /// </summary>
    [Required]
    public string ReturnUrl { get; set; }
}
