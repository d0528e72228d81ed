/*
 * Client settings; Default builds a new instance on each read, and the section name is the class
 * name.
 */
using ALTEVO.Core.ApiConnector.Options;

namespace ALTEVO.DataService.Connector.Options;

public class DataServiceClientOptions : ApiClientOptions<IDataServiceClient>
{
    public new static DataServiceClientOptions Default => new();
    public const string DefaultSectionName = nameof(DataServiceClientOptions);
}
