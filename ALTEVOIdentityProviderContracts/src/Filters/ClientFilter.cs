/*
 * Gathers the options for narrowing a client list to matching clients.
 */
namespace ALTEVO.IdentityProvider.Contracts.Filters;

public class ClientFilter
{
    public bool ExcludeClientWithImplicitAccess { get; set; }

    public bool ExcludeOwnClient { get; set; }

    public string IntegrationToken { get; set; }

    /// <summary>
    /// Being nullable, this has an unset state as well as true and false.
    /// </summary>
    public bool? IntegrationTokenSetupCompleted { get; set; }
}
