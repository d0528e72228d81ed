/*
 * Maps a (lookup type, code) pair onto an EmbeddedLookupEntity by looking the code up in the
 * lookup service and keeping the stored code and order.
 */
using SYTANIA.NEO.CL.Morpheus.Core.Entities;

namespace SYTANIA.NEO.CL.Morpheus.Core.CustomSetup;

public class CodeToLookupEntityResolver<T, D> : IMemberValueResolver<T, D, (int, string), EmbeddedLookupEntity>
    where T : class
    where D : class
{
    public CodeToLookupEntityResolver(ILookupService lookupService)
      => LookupService = lookupService;

    protected ILookupService LookupService { get; }

    public EmbeddedLookupEntity Resolve(T source, D destination, (int, string) sourceMember, EmbeddedLookupEntity destMember, ResolutionContext context)
    {
        // A null or empty code maps to no entity at all.
        if (string.IsNullOrEmpty(sourceMember.Item2))
            return null;

        var entity = LookupService.GetEntity(sourceMember.Item1, sourceMember.Item2, true);

        // An unknown code is still kept, with order -1, e.g. (3, "X") with no match gives ("X",
        // -1).
        if (entity == null)
            return new EmbeddedLookupEntity(sourceMember.Item2, -1);

        return new EmbeddedLookupEntity(entity.Code, entity.Order);
    }
}
