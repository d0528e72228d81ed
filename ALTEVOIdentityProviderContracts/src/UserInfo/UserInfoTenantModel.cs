namespace ALTEVO.IdentityProvider.Contracts.UserInfo;

/// <summary>
/// Minimal tenant model
/// </summary>
public class UserInfoTenantModel
{
    /// <summary>
    /// Minimal tenant view for the current user's user info.
    /// </summary>
    public string Id { get; set; }

    public string Name { get; set; }

    public string UserIdentifier { get; set; }

    /// <summary>
    /// List of organizations accessible for current user
    /// </summary>
    public ICollection<UserInfoOrganizationModel> Organizations { get; set; }

    /// <summary>
    /// Reference on physical person
    /// </summary>
    public string PersonId { get; set; }

    public string Locale { get; set; }
}
