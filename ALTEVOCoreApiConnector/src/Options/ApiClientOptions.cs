namespace ALTEVO.Core.ApiConnector.Options;

public interface IApiClientOptions
{
    /// <summary>
    /// The address of the service; request paths are relative to it.
    /// </summary>
    string BaseUrl { get; set; }
}

/// <summary>
/// The options of the client TClient, bound from configuration.
/// </summary>
public class ApiClientOptions<TClient> : IApiClientOptions
{
    /// <summary>
    /// A new instance on each read.
    /// </summary>
    public static ApiClientOptions<TClient> Default => new ApiClientOptions<TClient>();

    public string BaseUrl { get; set; }
}
