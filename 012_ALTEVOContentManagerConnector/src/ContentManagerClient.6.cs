using ALTEVO.Connector.Connector;
using ALTEVO.ContentManager.Contracts;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using System.Net.Http;

namespace ALTEVO.ContentManager.Connector
{
    using ALTEVO.ContentManager.Connector.Options;
    using ALTEVO.Core.ApiConnector;
    using ALTEVO.Core.Multitenancy.Contracts;

    public partial class ContentManagerClient : FileUploadApiClientBase<ContentManagerClientOptions, IConnectorTokenProvider>, IContentManagerClient, IFileUploadClient, IContentManagerClientFileAttributeEndpoint, IContentManagerClientFolderAttributeEndpoint
    {
    }
}
