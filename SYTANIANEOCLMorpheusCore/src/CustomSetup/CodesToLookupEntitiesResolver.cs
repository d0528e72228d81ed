/*
 * Maps a (lookup type, codes) pair onto a list of EmbeddedLookupEntity built from the entities the
 * lookup service returns for those codes.
 */
using SYTANIA.NEO.CL.Morpheus.Core.Entities;

namespace SYTANIA.NEO.CL.Morpheus.Core.CustomSetup;

public class CodesToLookupEntitiesResolver<T, D> : IMemberValueResolver<T, D, (int, IEnumerable<string>), List<EmbeddedLookupEntity>>
    where T : class
    where D : class
{
    public CodesToLookupEntitiesResolver(ILookupService lookupService)
        => LookupService = lookupService;

    protected ILookupService LookupService { get; }

    public List<EmbeddedLookupEntity> Resolve(T source, D destination, (int, IEnumerable<string>) sourceMember, List<EmbeddedLookupEntity> destMember, ResolutionContext context)
    {
        // A null code list yields an empty list rather than null.
        if (sourceMember.Item2 == null)
            return new();

        // Each returned entity keeps only its code and order, and the list length follows what the
        // service returns rather than the number of codes passed in.
        var entities = LookupService.GetEntities(sourceMember.Item1, sourceMember.Item2, true)
            .Select(x => new EmbeddedLookupEntity(x.Code, x.Order))
            .ToList();

        return entities;
    }
}
