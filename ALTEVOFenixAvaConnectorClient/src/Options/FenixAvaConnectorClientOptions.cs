using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.ApiConnector.Options;

namespace ALTEVO.FenixAvaConnector.Client.Options
{
    /// <summary>
    /// FenixAva konektor nastaveni
    /// </summary>
    public class FenixAvaConnectorClientOptions : ApiClientOptions<IFenixAvaConnectorClient>
    {
    }
}
