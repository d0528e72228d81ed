/*
 * Gives a short view of a client: name, description and id.
 */
namespace ALTEVO.IdentityProvider.Contracts.Client;

public class ClientModelSummary
{
    /// <summary>
    /// Use ClientName instead.
    /// </summary>
    [Obsolete("Use ClientName instead.")]
    public string Name => ClientName;

    /// <summary>
    /// The obsolete read-only Name property returns this value.
    /// </summary>
    public string ClientName { get; set; }

    public string Description { get; set; }

    public string ClientId { get; set; }
}
