using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityProvider.Contracts.Tenant;

/// <summary>
/// Model of organization with its basic properties.
/// </summary>
public class OrganizationModel
{
    /// <summary>
    /// Unique identifier of organization as read from db
    /// </summary>
    [Required]
    public string Id { get; set; }

    /// <summary>
    /// Name of organisation
    /// </summary>
    [Required]
    public string Name { get; set; }

    /// <summary>
    /// Business number of subject
    /// </summary>
    [Required]
    public string Code { get; set; }

    /// <summary>
    /// Returns null unless Code splits into exactly two parts, for example "123|CZ" gives Number
    /// "123" and CountryCode "CZ".
    /// </summary>
    public OrganizationIdentificationModel OrganizationIdentification
    {
        get
        {
            var codeParts = Code?.Split('|') ?? Array.Empty<string>();

            if (codeParts?.Length == 2)
            {
                return new OrganizationIdentificationModel { Number = codeParts[0], CountryCode = codeParts[1] };
            }

            return null;
        }
    }

    public bool IsTenantOwner { get; set; }
}
