namespace ALTEVO.Core.MetadataExchange.Contracts;

/// <summary>
/// Represents a metadata exchange message used in communication 
/// between services to exchange metadata information.
/// </summary>
public abstract class MetadataMessage
{
    /// <summary>
    /// Gets or sets the unique code identifying the metadata item being exchanged.
    /// </summary>
    public string MetadataCode { get; set; }

    /// <summary>
    /// Gets or sets the identifier of the target service that should receive this message.
    /// </summary>
    public string TargetService { get; set; }

    /// <summary>
    /// Gets or sets the identifier of the source service that is sending this message.
    /// </summary>
    public string SourceService { get; set; }

    /// <summary>
    /// Gets or sets the number of times this message has been retried.
    /// </summary>
    public int Retry { get; set; }

    /// <summary>
    /// Gets or sets the request identifier associated with this metadata message.
    /// </summary>
    public string MetadataRequestId { get; set; }
}
