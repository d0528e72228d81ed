/*
 * Holds a lookup service, exposed to subclasses as EnumService.
 */
namespace SYTANIA.NEO.CL.Morpheus.Core.CustomSetup;

public class EnumBaseResolver
{
    public EnumBaseResolver(ILookupService enumService)
        => EnumService = enumService;

    protected ILookupService EnumService { get; }
}
