/*
 * Contract for code that acts on a matched accept message; every registered implementation is
 * called in turn.
 */
using ALTEVO.Core.MetadataExchange.Contracts;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.Core.MetadataExchange
{
    public interface IMetadataAcceptHandler
    {
        Task HandleAsync(MetadataAccept metadataAccept, CancellationToken ct = default);
    }
}
