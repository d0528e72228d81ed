using System;
using System.Collections.Generic;
using System.Linq;
using ALTEVO.Core.Domain;
using ALTEVO.Core.Persistence.MongoDb.Serialization.IdGenerators;
using MongoDB.Bson;
using MongoDB.Bson.Serialization;
using MongoDB.Bson.Serialization.Conventions;

namespace ALTEVO.Core.Persistence.MongoDb
{
    public abstract class DbMappingBase
    {
        private static readonly object _mappingProcessingLockObject = new object();

        /// <summary>
        /// Static, so it is shared by every subclass; after any one subclass registers its
        /// mappings, other subclasses skip RegisterClassMaps.
        /// </summary>
        public static bool HasMappingProcessed { get; private set; }

        /// <summary>
        /// Gives one lock object per closed entity type, so mapping one type never waits on
        /// another.
        /// </summary>
        private static class MappingLock<TEntity>
        {
            public static readonly object LockObj = new object();
        }

        /// <summary>
        /// Returns true only when this call registered the map. If the map is registered between
        /// the check and the lock, the check inside the lock returns false instead of letting
        /// registration throw.
        /// </summary>
        protected bool TryMapEntity<TEntity>(Action<BsonClassMap<TEntity>> mapHandler)
        {
            if (!BsonClassMap.IsClassMapRegistered(typeof(TEntity)))
            {
                // double checking locking strategy to improve performance by not locking the lock object each time the method is called.
                // In the beginning of the App the mapping could be processed from many parallel request
                // Using classic lock just for first time could be a big performance issue

                lock (MappingLock<TEntity>.LockObj)
                {
                    if (!BsonClassMap.IsClassMapRegistered(typeof(TEntity)))
                    {
                        BsonClassMap.RegisterClassMap(mapHandler);
                        return true;
                    }

                    return false;
                }
            }
            else
            {
                return false;
            }
        }

        /// <summary>
        /// Without customIdMapping, only string keys are supported; the id is required and gets a
        /// GUID string generator, and any other key type throws when the map is built.
        /// </summary>
        protected bool TryMapDomainEntity<TKey>(Action<BsonMemberMap> customIdMapping = null)
        {
            return TryMapEntity<Entity<TKey>>(map =>
            {
                map.AutoMap();
                map.SetIgnoreExtraElements(true);

                if (customIdMapping == null)
                {
                    if (typeof(TKey) == typeof(string))
                    {
                        map.MapIdProperty(r => r.Id).SetIsRequired(true)
                            .SetIdGenerator(StringGuidGenerator.GuidInstance);
                    }
                    else
                    {
                        throw new System.NotSupportedException("Unsupported Entity type. You can call mapping with customIdMapping delegate to resolve this issue.");
                    }
                }
                else
                {
                    customIdMapping(map.MapIdProperty(r => r.Id));
                }
            });
        }

        protected bool TryMapDomainBaseEntity<TKey>()
        {
            Action<BsonClassMap<BaseEntity<TKey>>> handlerAction = map =>
            {
                map.AutoMap();
                map.SetIgnoreExtraElements(true);
            };

            return TryMapEntity<BaseEntity<TKey>>(handlerAction);
        }

        protected bool TryMapDomainBaseEntityOrganization<TKey>()
        {
            Action<BsonClassMap<BaseEntityOrganization<TKey>>> handlerAction = map =>
            {
                map.AutoMap();
                map.SetIgnoreExtraElements(true);
            };

            return TryMapEntity<BaseEntityOrganization<TKey>>(handlerAction);
        }

        /// <summary>
        /// Registered globally for every enum; calling it again adds the convention pack again.
        /// </summary>
        protected void ConfigureAllEnumAsStringConvention()
        {
            var conventionPack = new ConventionPack();
            conventionPack.Add(new EnumRepresentationConvention(BsonType.String));

            // Make sure to apply the convention to all enums
            // The filter is asked about the mapped classes, not the enums; the convention itself only touches enum members.
            ConventionRegistry.Register("EnumStringConvention", conventionPack, t => true);
        }

        public void RegisterClassMaps(bool useStandardEntityMappings = true)
        {
            // Already processed

            if (HasMappingProcessed)
                return;
            
            // Processing of mapping

            lock (_mappingProcessingLockObject)
            {
                // Check if someone was processed mapping before we take lock?
                if (HasMappingProcessed == false)
                {
                    // Standard mappings run before MapDomainEntities so that derived maps find the
                    // base entity maps already registered.
                    if (useStandardEntityMappings)
                    {
                        this.TryMapDomainEntity<string>();
                        this.TryMapDomainBaseEntity<string>();
                        this.TryMapDomainBaseEntityOrganization<string>();
                    }

                    // DO NOT USE "useStandardEntityMappings" flag. User have to know its own mappings.
                    this.MapDomainEntities();
                    HasMappingProcessed = true;
                }
            }
        }

        public void RegisterClassMaps(IEnumerable<DbMappingBase> additionalMapping, bool useStandardEntityMappings = true)
        {
            // Already processed

            if (HasMappingProcessed)
                return;

            // Processing of mapping

            lock (_mappingProcessingLockObject)
            {
                // Check if someone was processed mapping before we take lock?
                if (HasMappingProcessed == false)
                {
                    if (useStandardEntityMappings)
                    {
                        this.TryMapDomainEntity<string>();
                        this.TryMapDomainBaseEntity<string>();
                        this.TryMapDomainBaseEntityOrganization<string>();
                    }

                    // DO NOT USE "useStandardEntityMappings" flag. User have to know its own mappings.
                    this.MapDomainEntities();
                    // Additional mappings run under the same lock and are not guarded by their own
                    // flag; if one throws, HasMappingProcessed stays false and a later call runs
                    // everything again.
                    foreach (var mapping in additionalMapping)
                    {
                        mapping.MapDomainEntities();
                    }

                    HasMappingProcessed = true;
                }
            }
        }

        protected abstract void MapDomainEntities();
    }
}
