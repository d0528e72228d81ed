/*
 * Adds client id, secret and a single Domain to the inherited settings.
 */
namespace ALTEVO.IdentityProvider.Contracts.Client;

public class ClientModelCreate : ClientModelBase
{
    public string ClientId { get; set; }

    public string ClientSecret { get; set; }

    public string Domain { get; set; }
}
