/*
 * Read-only repository access to SequenceNumber entities keyed by string identifiers.
 */
using ALTEVO.Core.Persistence;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Entities;

namespace SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Repositories;

public interface ISequenceNumberReadOnlyRepository : IReadOnlyRepository<SequenceNumber, string>
{
}
