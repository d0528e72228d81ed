/*
 * Disposable wrapper exposing a client and running an async function with optional tenant and
 * organization values.
 */
namespace SYTANIA.NEO.CL.Morpheus.Core.Clients;

public interface IServiceClientHelper<IClient> : IDisposable {
    IClient Client { get; }

    Task<TResult> RunWithServiceIdentityAsync<TResult>(Func<Task<TResult>> function, string? tenantId = null, string? organizationId = null, string? organizationCode = null, CancellationToken ct = default);
}
