using System.ComponentModel.DataAnnotations;
using AltevoIdentity = ALTEVO.Core.Identity;

namespace ALTEVO.Core.Identity.Options;

public class SsoAuthOptions
{
    public const string DefaultSectionName = "SsoAuth";

    /// <summary>
    /// HTTPS metadata is required unless configuration turns it off.
    /// </summary>
    public SsoAuthOptions()
    {
        RequireHttpsMetadata = true;
    }

    [Required]
    [DataType(DataType.Url)]
    public string Authority { get; set; } = null!;

    /// <summary>
    /// Indicate, if https is required for metadata consumption.
    /// true enable https, false disable https
    /// </summary>
    public bool RequireHttpsMetadata { get; set; }

    public string? Audience { get; set; } 

    [Required]
    public string ClientId { get; set; } = null!;

    [Required]
    [DataType(DataType.Password)]
    public string ClientSecret { get; set; } = null!;
}
