using ALTEVO.Core.Localization;
using SYTANIA.NEO.CL.Morpheus.Core.Bases;
using SYTANIA.NEO.CL.Morpheus.Core.Entities;
using SYTANIA.NEO.CL.Morpheus.Core.Exceptions;
using SYTANIA.NEO.CL.Morpheus.Core.Providers;
using SYTANIA.NEO.CL.Morpheus.Core.Repositories;
using SYTANIA.NEO.CL.Morpheus.Core.Resources;

using Microsoft.Extensions.Logging;

using System.Collections.Generic;
using System.Linq;

namespace SYTANIA.NEO.CL.Morpheus.Core.Services
{
    /// <summary>
    /// Provides functionality for retrieving lookup entities and their associated values from a data source, 
    /// using a cache for improved performance.
    /// </summary>
    /// <remarks>LookupService extends the base service class and implements ILookupService to offer methods
    /// for querying lookup entities by type and code, including retrieval of enumeration names, default entities, and
    /// existence checks. Results are cached through the cache provider to reduce repeated repository access for
    /// the same lookup queries. This class is not thread-safe unless the provided dependencies are thread-safe. Use
    /// this service to centralize access to lookup data and manage caching according to application requirements.</remarks>
    public class LookupService : BaseService, ILookupService
    {
        /// <summary>
        /// Initializes a new instance of the LookupService class with the specified logger and repository.
        /// </summary>
        /// <param name="logger">The logger used to record diagnostic information for lookup operations.</param>
        /// <param name="lookupEntityReadOnlyRepository">The repository used to retrieve and cache lookup entities.</param>
        /// <param name="cacheProvider">The cache provider used to store lookup results.</param>
        public LookupService(ILogger<LookupService> logger,
            ILookupEntityReadOnlyRepository lookupEntityReadOnlyRepository,
            LookupServiceCacheProvider cacheProvider) : base(logger)
        {
            // The repository and the cache are kept as given with no null check, so a missing
            // dependency shows up on first use.
            LookupEntityReadOnlyRepository = lookupEntityReadOnlyRepository;
            CacheProvider = cacheProvider;
        }

        /// <summary>
        /// Gets the repository used for accessing read-only lookup entity data.
        /// </summary>
        protected ILookupEntityReadOnlyRepository LookupEntityReadOnlyRepository { get; }

        /// <summary>
        /// Gets the cache provider used to store and retrieve lookup service results for improved performance.
        /// </summary>
        protected LookupServiceCacheProvider CacheProvider { get; }

        /// <summary>
        /// Gets the localized name associated with the specified lookup entity code.
        /// </summary>
        /// <param name="lookupType">The integer identifier of the lookup type.</param>
        /// <param name="lookupEntityCode">The unique code that identifies the lookup entity within the specified lookup type.</param>
        /// <param name="langueCode">The language code indicating which localized name to return.</param>
        /// <param name="acceptNotFound">True to return null if the lookup entity is not found; otherwise, throws an exception when not found.</param>
        /// <returns>The localized name corresponding to the specified lookup entity code.</returns>
        /// <exception cref="LookupEntityException">Thrown when acceptNotFound is false and no lookup entity matching the specified type and code exists.</exception>
        public string GetEnumName(int lookupType, string lookupEntityCode, string langueCode, bool acceptNotFound = false)
        {
            // The cache key is the tuple of type and code, so it is shared with GetEntity and
            // LookupCodeExists; an entry stored by any of them serves the others.
            if (!CacheProvider.TryGetLookupEntityResult((lookupType, lookupEntityCode), out LookupEntity? lookupEntity))
            {
                // Only active entities are read, and the code must match exactly with ordinal,
                // case-sensitive equality.
                var entities = LookupEntityReadOnlyRepository.Get(x => x.IsActive
                    && x.Type == lookupType
                    && x.Code.Equals(lookupEntityCode));
                if (!entities.Any())
                {
                    // With acceptNotFound the result is null despite the non-nullable return type,
                    // so callers must check for it.
                    if (acceptNotFound) return null!;
                    throw new LookupEntityException(string.Format(Messages.LookupEntityCodeNotFound, lookupType, lookupEntityCode));
                }
                // Only the first match is cached when several active entities share a type and
                // code; the repository's order decides which one wins.
                lookupEntity = entities.First();
                CacheProvider.SetLookupEntityResult((lookupType, lookupEntityCode), lookupEntity);
            }
            // Falls back to "en-US" when langueCode has no translation, and to an empty string
            // when neither exists.
            return lookupEntity.Name.Translate(langueCode, string.Empty, "en-US");
        }

        /// <summary>
        /// Retrieves the default lookup entity for the specified lookup type.
        /// </summary>
        /// <param name="lookupType">The unique identifier of the lookup type to search for.</param>
        /// <param name="acceptNotFound">True to return null if no default entity is found; otherwise, throws an exception when not found.</param>
        /// <returns>The default LookupEntity instance for the specified lookup type, or null if not found and acceptNotFound
        /// is true.</returns>
        public LookupEntity GetDefaultEntity(int lookupType, bool acceptNotFound = false)
        {
            // This query skips the cache, so every call goes to the repository.
            var entities = LookupEntityReadOnlyRepository.Get(x => x.IsActive && x.Type == lookupType && x.IsDefault);
            if (!entities.Any())
            {
                // Without acceptNotFound no specific exception is thrown here; First then throws
                // InvalidOperationException on the empty result.
                if (acceptNotFound) return default!;
            }
            // When several active entities are marked default, the first one the repository
            // returns is used.
            return entities.First();
        }

        /// <summary>
        /// Retrieves the lookup entity of the specified type and code from the repository.
        /// </summary>
        /// <param name="lookupType">The type identifier of the lookup entity to retrieve. Examples: 4 (SpaceOwnerType) 9 (SpaceType).
        /// </param>
        /// <param name="lookupEntityCode">The unique code that identifies the lookup entity within the specified type. Examples: "GOV" (SpaceOwnerType),
        /// "Mercury" (SpaceType).
        /// </param>
        /// <param name="acceptNotFound">True to return null if the lookup entity is not found; otherwise, throws an exception when not found.</param>
        /// <returns>The lookup entity that matches the specified type and code, or null if acceptNotFound is true and
        /// no matching entity exists.</returns>
        /// <exception cref="LookupEntityException">Thrown when acceptNotFound is false and no lookup entity matching the specified type and code exists.</exception>
        public LookupEntity GetEntity(int lookupType, string lookupEntityCode, bool acceptNotFound = false)
        {
            // This shares the cache entries of GetEnumName, keyed by type and code.
            if (!CacheProvider.TryGetLookupEntityResult((lookupType, lookupEntityCode), out LookupEntity? lookupEntity))
            {
                var entities = LookupEntityReadOnlyRepository.Get(x => x.IsActive
                    && x.Type == lookupType
                    && x.Code.Equals(lookupEntityCode));
                if (!entities.Any())
                {
                    // Returns null despite the non-nullable signature when acceptNotFound is set.
                    if (acceptNotFound) return null!;
                    throw new LookupEntityException(string.Format(Messages.LookupEntityCodeNotFound, lookupType, lookupEntityCode));
                }
                lookupEntity = entities.First();
                CacheProvider.SetLookupEntityResult((lookupType, lookupEntityCode), lookupEntity);
            }
            return lookupEntity;
        }

        /// <summary>
        /// Determines whether a lookup entity with the specified type and code exists.
        /// </summary>
        /// <param name="lookupType">The type of the lookup to search within.</param>
        /// <param name="lookupEntityCode">The code that identifies the lookup entity to find.</param>
        /// <returns>true if a lookup entity with the specified type and code exists; otherwise, false.</returns>
        public bool LookupCodeExists(int lookupType, string lookupEntityCode)
        {
            // A null code counts as absent and is never used as part of a cache key.
            if (lookupEntityCode is null) return false;
            if (!CacheProvider.TryGetLookupEntityResult((lookupType, lookupEntityCode), out LookupEntity? lookupEntity))
            {
                var entities = LookupEntityReadOnlyRepository.Get(x => x.IsActive
                    && x.Type == lookupType
                    && x.Code.Equals(lookupEntityCode));
                // A missing code is not cached, so repeated checks for an absent code query the
                // repository every time.
                if (!entities.Any()) return false;
                lookupEntity = entities.First();
                CacheProvider.SetLookupEntityResult((lookupType, lookupEntityCode), lookupEntity);
            }
            return true;
        }

        /// <summary>
        /// Retrieves the lookup entities of the specified type for each of the given codes.
        /// </summary>
        /// <param name="lookupType">The type identifier of the lookup entities to retrieve.</param>
        /// <param name="lookupEntityCodes">The codes that identify the lookup entities within the specified type.</param>
        /// <param name="acceptNotFound">True to skip codes that are not found; otherwise, throws an exception when a code is not found.</param>
        /// <returns>The lookup entities found for the specified codes, or an empty sequence if none were found.</returns>
        public IEnumerable<LookupEntity> GetEntities(int lookupType, IEnumerable<string> lookupEntityCodes, bool acceptNotFound = false)
        {
            // Results build up through Append, a lazy chain that is enumerated again by each Any
            // call and by the caller.
            var entities = Enumerable.Empty<LookupEntity>();
            if (lookupEntityCodes is null) return entities;
            foreach (var lookupEntityCode in lookupEntityCodes)
            {
                // Each code goes through GetEntity and its cache; without acceptNotFound the first
                // missing code throws and the codes gathered so far are lost.
                var lookupEntity = GetEntity(lookupType, lookupEntityCode, acceptNotFound);
                // Null is returned only for missing codes when acceptNotFound is set, so such
                // codes are skipped.
                if (lookupEntity != null) entities = entities.Append(lookupEntity);
            }
            // Duplicate codes produce duplicate entities, because nothing removes them.
            if (!entities.Any()) return Enumerable.Empty<LookupEntity>();
            return entities;
        }

        /// <summary>
        /// Determines whether lookup entities of the specified type exist for all of the given codes.
        /// </summary>
        /// <param name="lookupType">The type of the lookup to search within.</param>
        /// <param name="lookupEntityCode">The codes that identify the lookup entities to find.</param>
        /// <returns>true if every code exists; otherwise, false.</returns>
        public bool LookupCodesExist(int lookupType, IEnumerable<string> lookupEntityCode)
        {
            // A null sequence gives false, but an empty sequence gives true because no code fails.
            if (lookupEntityCode is null) return false;
            foreach (var code in lookupEntityCode)
            {
                // Stops at the first missing code, so later codes are never looked up.
                if (!LookupCodeExists(lookupType, code)) return false;
            }
            return true;
        }
    }
}
