/*
 * Declares the single member that integration consumers expose, which takes an
 * IntegrationProcessQueue entry and returns a Task with no result.
 */
using SYTANIA.NEO.CL.Morpheus.Integration.Entities;

namespace SYTANIA.NEO.CL.Morpheus.Integration.Interfaces
{
    /// <summary>
    /// Interface for Integration Consumers
    /// </summary>
    public interface IBaseIntegrationConsumer
    {
        Task SendIntegrationWorkerExceededRepetetionAsync(IntegrationProcessQueue integrationProcessQueue,
            CancellationToken ct = default);
    }
}
