/*
 * Reduces one embedded lookup entity to its code, and maps null to null.
 */
using SYTANIA.NEO.CL.Morpheus.Core.Entities;

namespace SYTANIA.NEO.CL.Morpheus.Core.CustomSetup;

public class LookupEntityToCodeToConverter : IValueConverter<EmbeddedLookupEntity, string>
{
    public string Convert(EmbeddedLookupEntity sourceMember, ResolutionContext context)
    {
        if (sourceMember == null)
            return null;

        return sourceMember.Code;
    }
}
