namespace ALTEVO.IdentityProvider.Contracts;

/// <summary>
/// Tracking of progress of registration in AUTHSERVER from external provider (github, azure, system id)
/// </summary>
[Flags]
public enum ExternalProviderRegistrationStatus
{
    /// <summary>
    /// Values are declared as flags, yet LoggedIn equals Initialized combined with Registred, so
    /// bitwise tests cannot tell them apart.
    /// </summary>
    Initialized = 1, // Creating TEMP user account
    Registred = 2, // Bound external provider user ID to  AUTHSERVER user ID
    LoggedIn = 3 // First logged in  externernal provider with connected user id to AUTHSERVER account
}
