/*
 * Holds no data; only its explicit parameterless constructor is declared.
 */
namespace ALTEVO.IdentityProvider.Contracts.Client;

public class ClientModelReset
{
    public ClientModelReset()
    { }
}
