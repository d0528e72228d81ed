using ALTEVO.Core.Identity;
using ALTEVO.Core.Localization;
using SYTANIA.NEO.CL.Morpheus.Core.Bases;
using SYTANIA.NEO.CL.Morpheus.Core.Entities;
using SYTANIA.NEO.CL.Morpheus.Core.Queries;
using SYTANIA.NEO.CL.Morpheus.Core.Repositories;
using Microsoft.Extensions.Logging;

using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Threading.Tasks;

namespace SYTANIA.NEO.CL.Morpheus.Core.QueryHandlers
{
    /// <summary>
    /// Handles queries to retrieve a collection of LookupEntity objects filtered by type, code, and active status.
    /// </summary>
    /// <remarks>This handler supports both built-in lookup types and enum-based lookups defined in the
    /// application's Contracts assembly. When the lookup type is negative, results are generated from enum values in
    /// the Contracts assembly; otherwise, entities are retrieved from the repository. Filtering and excluding inactive
    /// entities can be controlled via the query parameters. This handler is typically used to populate dropdowns or
    /// selection lists based on lookup data.</remarks>
    public class GetAllLookupEntitiesByTypeQueryHandler : BaseQueryHandler, ALTEVO.Core.Processing.IQueryHandler<GetAllLookupEntitiesByTypeQuery, ALTEVO.Core.Paging.Contracts.CollectionResult<LookupEntity>>
    {
        /// <summary>
        /// Initializes a new instance of the GetAllLookupEntitiesByTypeQueryHandler class with the specified logger, repository,
        /// and runtime context.
        /// </summary>
        /// <param name="logger">The logger used to record diagnostic information and handle logging for database operations.</param>
        /// <param name="lookupEntityReadOnlyRepository">The repository used to get LookupEntity.</param>
        /// <param name="runtimeContext">The runtime context used to get the user and tenant.</param>
        public GetAllLookupEntitiesByTypeQueryHandler(ILogger<BaseQueryHandler> logger,
            ILookupEntityReadOnlyRepository lookupEntityReadOnlyRepository,
            IRuntimeContext runtimeContext)
            : base(logger)
        {
            RuntimeContext = runtimeContext;
            LookupEntityReadOnlyRepository = lookupEntityReadOnlyRepository;
        }

        /// <summary>
        /// Gets the runtime context associated with the current operation.
        /// </summary>
        protected IRuntimeContext RuntimeContext { get; }

        /// <summary>
        /// Gets the repository that provides read-only access to lookup entities.
        /// </summary>
        protected ILookupEntityReadOnlyRepository LookupEntityReadOnlyRepository { get; }

        /// <summary>
        /// Handles the specified query to retrieve all lookup entities by type and optional filters.
        /// </summary>
        /// <param name="query">The query containing parameters for retrieving lookup entities, including type, code filter, and exclusion options.</param>
        /// <param name="ct">A cancellation token that can be used to cancel the asynchronous operation.</param>
        /// <returns>A task that represents the asynchronous operation. The task result contains a query result with a collection of lookup entities that match the specified criteria.</returns>
        public Task<ALTEVO.Core.Processing.QueryResult<ALTEVO.Core.Paging.Contracts.CollectionResult<LookupEntity>>> HandleAsync(GetAllLookupEntitiesByTypeQuery query, CancellationToken ct = default)
        {
            // Collects the results from either source, enum values or the repository, before they
            // are sorted by Order.
            var II = new List<LookupEntity>();
            // A negative type means the list is built from enumerations in the contracts assembly
            // instead of the database.
            if (query.LookupType < 0)
            {
                // The contracts assembly name is the entry assembly name with its last dot segment
                // swapped for "Contracts"; for example, A.B.Api gives A.B.Contracts.
                var contractsAssemblyName = Assembly.GetEntryAssembly()?.GetName().Name?.Split('.').ToList();
                // Throws when there is no entry assembly, as under some test hosts, because the
                // null list is dereferenced.
                contractsAssemblyName!.RemoveAt(contractsAssemblyName.Count - 1);
                var contractsAssemblyNameString = string.Join('.', contractsAssemblyName) + ".Contracts";
                var asm = Assembly.Load(contractsAssemblyNameString)
                    ?? throw new FileNotFoundException(contractsAssemblyNameString);
                // LookupTypeEnum maps the negative type number to the name of the enum that holds
                // the values.
                var typeEnum = asm.GetTypes().FirstOrDefault(t => t.IsEnum && t.IsPublic && t.Name.Equals("LookupTypeEnum"))
                    ?? throw new KeyNotFoundException();
                // If the number is not defined in LookupTypeEnum the name is null, and the next
                // search then throws KeyNotFoundException.
                var enumName = Enum.GetName(typeEnum, query.LookupType)!;
                var type = asm.GetTypes().FirstOrDefault(t => t.IsEnum && t.IsPublic && t.Name.Equals(enumName))
                    ?? throw new KeyNotFoundException();
                var values = Enum.GetValues(type);
                for (var cnt = 0; cnt < values.Length; cnt++)
                {
                    var key = values.GetValue(cnt)!.ToString();
                    // The code filter is a case-insensitive substring match on the enum member name.
                    if (string.IsNullOrEmpty(query.Code) || key!.Contains(query.Code!, StringComparison.OrdinalIgnoreCase))
                    {
                        // Each generated entity gets a new random id on every call, so ids from
                        // enum-based lookups are not stable between requests.
                        II.Add(new LookupEntity(Guid.NewGuid().ToString(), RuntimeContext.Security.User, key!, query.LookupType)
                        {
                            Order = cnt,
                            Name = new LocalizedValue<string>(("en-US", key!)),
                            Shortname = new LocalizedValue<string>(("en-US", key!)),
                            IsActive = true,
                            IsDefault = false
                        });
                    }
                }
            }
            else if (query.LookupType >= 0)
            {
                // An empty repository result returns NoData, whereas an enum-based lookup with no
                // matches returns an empty collection.
                II = [.. LookupEntityReadOnlyRepository.GetAllByType(query.LookupType, query.Code!, query.ExcludeInactive)];
                if (!II.Any()) return Task.FromResult(ALTEVO.Core.Processing.QueryResult<ALTEVO.Core.Paging.Contracts.CollectionResult<LookupEntity>>.NoData);
            }
            // TotalCount counts the whole list, since no paging is applied.
            return Task.FromResult(new ALTEVO.Core.Processing.QueryResult<ALTEVO.Core.Paging.Contracts.CollectionResult<LookupEntity>>(
                new ALTEVO.Core.Paging.Contracts.CollectionResult<LookupEntity>
                {
                    TotalCount = II.Count(),
                    Items = [.. II.OrderBy(r => r.Order)]
                }));
        }

        /// <summary>
        /// Validates the specified query asynchronously and returns the result of the validation operation.
        /// </summary>
        /// <param name="query">The query to validate. Must not be null.</param>
        /// <param name="ct">A cancellation token that can be used to cancel the validation operation.</param>
        /// <returns>A task that represents the asynchronous validation operation. The task result contains a ValidationResult indicating whether the query is valid and any associated validation errors.</returns>
        public Task<ALTEVO.Core.Processing.ValidationResult> ValidateAsync(GetAllLookupEntitiesByTypeQuery query, CancellationToken ct = default)
        {
            // No rules are checked yet, so every query passes validation.
            var errors = new List<ALTEVO.Core.Processing.ValidationError>();
            return !errors.Any() ? ALTEVO.Core.Processing.ValidationResult.SuccessfulResultTask : Task.FromResult(new ALTEVO.Core.Processing.ValidationResult(errors));
        }
    }
}
