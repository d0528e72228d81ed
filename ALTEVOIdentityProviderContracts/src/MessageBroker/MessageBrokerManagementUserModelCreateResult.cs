namespace ALTEVO.IdentityProvider.Contracts.MessageBroker;

/// <summary>
/// Mapped to RabbitMQ "Key/Value" model. https://www.rabbitmq.com/management.html#http-api-put
/// </summary>
public class MessageBrokerManagementUserModelCreateResult : MessageBrokerManagementUserModel
{
    /// <summary>
    /// Plain password, present only in the creation result.
    /// </summary>
    public string Password { get; set; }
}
