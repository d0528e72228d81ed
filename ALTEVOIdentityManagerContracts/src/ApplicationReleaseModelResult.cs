/*
 * Results of an application release: the created right object group, the client creation result
 * and the message broker management user creation result, each a separate model.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using ALTEVO.IdentityProvider.Contracts.Client;
    using ALTEVO.IdentityProvider.Contracts.MessageBroker;

    public class ApplicationReleaseModelResult
    {
        public RightObjectGroupModel RightObjectGroupModel { get; set; }
        public ClientModelCreateResult ClientModel {  get; set; }
        public MessageBrokerManagementUserModelCreateResult MessageBrokerManagementModel { get; set; }
    }
}
