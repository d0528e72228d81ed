/*
 * The business operations behind the handlers: generate, initialize and validate masks.
 */
using System.Threading;
using System.Threading.Tasks;

namespace SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Services;

public interface ISequenceNumberService
{
    /// <summary>
    /// Only application code and agenda id are required; the handler rejects empty values before
    /// calling this.
    /// </summary>
    Task<string> GetNextSequenceNumberAsync(string applicationCode, string agendaId, string subAgenda = null,
        string year = null, string mask = null, CancellationToken ct = default);
    Task<bool> InitializeSequenceNumberAsync(string applicationCode, string agendaId, string subAgenda = null,
        string year = null, long? initialSequenceNumber = null, string mask = null, CancellationToken ct = default);
    Task<bool> ValidationMaskAsync(string mask, CancellationToken ct = default);
}
