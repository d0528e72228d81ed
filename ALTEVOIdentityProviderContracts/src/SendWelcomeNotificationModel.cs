namespace ALTEVO.IdentityProvider.Contracts;

/// <summary>
/// Model for resending welcome email
/// </summary>
public class SendWelcomeNotificationModel
{
    /// <summary>
    /// Inviter and target tenant are both carried, so the inviter may belong to another tenant than
    /// the invited user.
    /// </summary>
    public string InviterUserName { get; set; }

    public string InviterTenantId { get; set; }

    public string TenantId { get; set; }

    public string OrganizationCode { get; set; }

    /// <summary>
    /// True - this message will be {user name} has invited you on {app name}
    /// False - this message will be {user name} has invited you to {organization name}
    /// </summary>
    public bool AsWelcomeMessage { get; set; }

    /// <summary>
    /// Return and origin URLs are optional here and can be null.
    /// </summary>
    public string ReturnUrl { get; set; }

    public string OriginUrl { get; set; }
}
