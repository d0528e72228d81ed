/*
 * Contract supplying the owner tenant id, organization id and organization code asynchronously.
 */
namespace SYTANIA.NEO.CL.Morpheus.Core.Clients;

public interface ISpaceOwnerClient {
    Task<string> GetTenantIdAsync(CancellationToken ct);

    Task<string> GetOrganizationIdAsync(CancellationToken ct);

    Task<string> GetOrganizationCodeAsync(CancellationToken ct);
}
