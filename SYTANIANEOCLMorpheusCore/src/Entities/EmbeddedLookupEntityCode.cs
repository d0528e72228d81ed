/*
 * Record holding only a lookup code; a deep copy is a shallow memberwise clone.
 */
namespace SYTANIA.NEO.CL.Morpheus.Core.Entities;

public record EmbeddedLookupEntityCode : IDeepCopyable
{
    public EmbeddedLookupEntityCode() { }

    public required string Code { get; init; }

    public object DeepCopy(IMapper mapper)
    => MemberwiseClone();
}
