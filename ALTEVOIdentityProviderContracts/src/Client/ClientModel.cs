/*
 * Holds the shared client settings plus the client's own id and secret.
 */
namespace ALTEVO.IdentityProvider.Contracts.Client;

public class ClientModel : ClientModelBase
{
    public string ClientId { get; set; }

    public string ClientSecret { get; set; }
}
