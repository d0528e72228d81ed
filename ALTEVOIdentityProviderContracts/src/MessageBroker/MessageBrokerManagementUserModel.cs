namespace ALTEVO.IdentityProvider.Contracts.MessageBroker;

/// <summary>
/// Mapped to RabbitMQ "Key/Value" model. https://www.rabbitmq.com/management.html#http-api-put
/// </summary>
public class MessageBrokerManagementUserModel
{
    /// <summary>
    /// Carries a password hash, never a plain password; the create result adds the plain one.
    /// </summary>
    public string UserName { get; set; }

    public string PasswordHash { get; set; }

    public string Tags { get; set; }
}
