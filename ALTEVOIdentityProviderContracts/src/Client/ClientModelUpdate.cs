/*
 * Takes all the base client settings and adds nothing of its own.
 */
namespace ALTEVO.IdentityProvider.Contracts.Client;

public class ClientModelUpdate : ClientModelBase
{ }
