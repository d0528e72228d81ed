/*
 * Serves lookup reads by building a query for each request and running it through the base
 * facade's RunQueryAsync. Its type arguments name the query, the entity result and the returned
 * model. Lookup type names do not come from a query. They are the member names of a public enum
 * called LookupTypeEnum, found by reflection in a Contracts assembly whose name is derived from
 * the entry assembly.
 */
using SYTANIA.NEO.CL.Morpheus.Core.Entities;
using SYTANIA.NEO.CL.Morpheus.Core.Queries;
using SYTANIA.NEO.CL.Morpheus.Core.Models;
using AutoMapper;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using ALTEVO.Core.Identity;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Processing;
using System.Reflection;

namespace SYTANIA.NEO.CL.Morpheus.Core.Facades;

public class LookupFacade<T>(ILogger<BaseFacade> logger, IOptions<T> options, IRuntimeContext runtimeContext, IQueryProcessor queryProcessor, ICommandProcessor commandProcessor, IMapper mapper)
    : BaseFacade(logger, options, runtimeContext, queryProcessor, commandProcessor, mapper), ILookupFacade
    where T : class, IBaseOptions {
    public async Task<CollectionResult<LookupModel>> GetAllLookupsByTypeAsync(int lookupType, string code, bool excludeInactive, CancellationToken ct = default) {
        GetAllLookupEntitiesByTypeQuery q = new (lookupType, code, excludeInactive);

        // The lambda given to RunQueryAsync throws KeyNotFoundException whenever the base facade
        // invokes it.
        CollectionResult<LookupModel> result = await RunQueryAsync<GetAllLookupEntitiesByTypeQuery, CollectionResult<LookupEntity>, CollectionResult<LookupModel>>(q, _ => throw new KeyNotFoundException(), ct);

        return result;
    }

#pragma warning disable CS1998
    /// <summary>
    /// Nothing is awaited and the result is built synchronously, hence the suppressed CS1998
    /// warning.
    /// </summary>
    public async Task<CollectionResult<string>> GetAllLookupTypesAsync(CancellationToken ct = default) {
#pragma warning restore CS1998
        // Drops the last dot-separated segment of the entry assembly name and appends Contracts.
        // For example, an entry assembly named A.B.Api loads A.B.Contracts. If there is no entry
        // assembly or name, the null-forgiving RemoveAt throws NullReferenceException.
        List<string>? assemblyParts = Assembly.GetEntryAssembly()?.GetName().Name?.Split(".").ToList();
        assemblyParts!.RemoveAt(assemblyParts.Count - 1);
        string assemblyVariable = string.Join(".", assemblyParts);
        string fileToLoad = assemblyVariable + ".Contracts";

        Assembly? appDomainAssembly = Assembly.Load(fileToLoad) ?? throw new FileNotFoundException(fileToLoad);

        Type[] types = appDomainAssembly.GetTypes();

        // The name match is exact and case-sensitive. Nested enums never match, because IsPublic
        // is false for nested types.
        Type? type = types.FirstOrDefault(t => t.IsEnum && t.IsPublic && t.Name.Equals("LookupTypeEnum"));
        if (type is null) {
            throw new KeyNotFoundException();
        }

        // Names are ordered by underlying value. TotalCount equals the number of names because no
        // paging is applied.
        string[] names = Enum.GetNames(type);
        CollectionResult<string> result = new () {
            TotalCount = names.Length,
            Items = names,
        };

        return result;
    }

    public async Task<LookupModel> GetLookupAsync(int lookupType, string lookupCode, CancellationToken ct = default) {
        GetLookupEntityByTypeAndCodeQuery q = new (lookupType, lookupCode);

        // Uses the same throwing lambda as GetAllLookupsByTypeAsync.
        LookupModel result = await RunQueryAsync<GetLookupEntityByTypeAndCodeQuery, LookupEntity, LookupModel>(q, _ => throw new KeyNotFoundException(), ct);

        return result;
    }
}
