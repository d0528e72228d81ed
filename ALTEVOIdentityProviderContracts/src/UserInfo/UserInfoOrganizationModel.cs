namespace ALTEVO.IdentityProvider.Contracts.UserInfo;

/// <summary>
/// Simple model of organization with its basic properties.
/// </summary>
public class UserInfoOrganizationModel
{
    /// <summary>
    /// Unique identifier of organization as read from db
    /// </summary>
    public string Id { get; set; }

    /// <summary>
    /// Organization code in number|iso3166 format
    /// </summary>
    public string Code { get; set; }

    /// <summary>
    /// Business number of subject
    /// </summary>
    public string Number => Code.Split('|')[0];

    /// <summary>
    /// 2 letters ISO Country code of subject
    /// </summary>
    public string CountryCode => Code.Split('|')[1];

    /// <summary>
    /// Not derived from the organization code; set by the producer of this model.
    /// </summary>
    public string UserIdentifier { get; set; }

    /// <summary>
    /// Name of organisation
    /// </summary>
    public string Name { get; set; }
}
