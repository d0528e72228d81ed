/*
 * Contract for types exposing a service provider, which BaseBackgroundService implements.
 */
namespace SYTANIA.NEO.CL.Morpheus.Core.Extensions;

public interface IServiceClient {
    IServiceProvider ServiceProvider { get; }
}
