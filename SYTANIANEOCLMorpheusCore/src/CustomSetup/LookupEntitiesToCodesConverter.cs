/*
 * Turns embedded lookup entities back into their codes and passes null through unchanged.
 */
using SYTANIA.NEO.CL.Morpheus.Core.Entities;

namespace SYTANIA.NEO.CL.Morpheus.Core.CustomSetup;

public class LookupEntitiesToCodesConverter : IValueConverter<IEnumerable<EmbeddedLookupEntity>, IEnumerable<string>>
{
    public IEnumerable<string> Convert(IEnumerable<EmbeddedLookupEntity> sourceMember, ResolutionContext context)
    {
        if (sourceMember == null)
            return null;

        // The projection is lazy, so codes are read when the result is enumerated, not here.
        var codes = sourceMember.Select(x => x.Code);

        return codes;
    }
}
