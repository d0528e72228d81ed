/*
 * Resolves an embedded lookup entity to its display name in the current language, using the lookup
 * type carried alongside it.
 */
using SYTANIA.NEO.CL.Morpheus.Core.Entities;
using ALTEVO.Core.Identity;

namespace SYTANIA.NEO.CL.Morpheus.Core.CustomSetup;

public class LookupEntityToNameResolver<T, D> : IMemberValueResolver<T, D, (int, EmbeddedLookupEntity), string>
    where T : class
    where D : class
{
    public LookupEntityToNameResolver(ILookupService lookupService, IRuntimeContext runtimeContext)
    {
        LookupService = lookupService;
        RuntimeContext = runtimeContext;
    }

    protected ILookupService LookupService { get; }

    protected IRuntimeContext RuntimeContext { get; }

    public string Resolve(T source, D destination, (int, EmbeddedLookupEntity) sourceMember, string destMember, ResolutionContext context)
    {
        // A missing entity yields no name, and no culture or lookup call is made.
        if (sourceMember.Item2 == null)
            return null;

        // The signed-in user's language code wins; with no user, or no language code on the user,
        // the runtime context's localization language is used.
        var culture = RuntimeContext.Security.User?.GetLanguageCode() ?? RuntimeContext.Localization.LanguageCode;
        var entityName = LookupService.GetEnumName(sourceMember.Item1, sourceMember.Item2.Code, culture, false);

        return entityName;
    }
}
