/*
 * Returns a client's new id and secret together with the message broker user's name, password hash
 * and tags.
 */
using ALTEVO.IdentityProvider.Contracts.MessageBroker;

namespace ALTEVO.IdentityProvider.Contracts.Client;

public class ResetSecretsResult
{
    public ClientModelCreateResult Client { get; set; }

    public MessageBrokerManagementUserModel MessageBroker { get; set; }
}
