/*
 * Holds an organization's number and country code, both required. OrganizationModel builds this by
 * splitting its Code at the pipe character.
 */
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityProvider.Contracts.Tenant;

/// <summary>
/// Identification of organization
/// </summary>
public class OrganizationIdentificationModel
{
    [Required]
    public string Number { get; set; }

    [Required]
    public string CountryCode { get; set; }
}
