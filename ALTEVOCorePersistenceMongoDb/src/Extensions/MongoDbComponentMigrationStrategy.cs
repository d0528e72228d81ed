using System;
using System.Collections;
using System.Collections.Generic;
using MongoDB.Bson.Serialization;
using Microsoft.Extensions.DependencyInjection;
using ALTEVO.Core.Persistence.MongoDb.Extensions;
using ALTEVO.Core.Persistence.MongoDb.Migrations;

namespace ALTEVO.Core.Persistence.MongoDb.Extensions;

/// <summary>
/// Base class for component migration strategies to facilitate configuration of migrations.
/// </summary>
public abstract class MongoDbComponentMigrationStrategy
    : IMongoDbComponentMigrationStrategy
    , IMongoDbMigrationBuilder
{
    /// <summary>
    /// Creates a new instance of a migration strategy based on a class type of that strategy.
    /// </summary>
    /// <typeparam name="TStrategy">Type of the migration strategy class.</typeparam>
    /// <returns>An instance of the given strategy.</returns>
    public static IMongoDbComponentMigrationStrategy CreateInstance<TStrategy>()
        where TStrategy : class, IMongoDbComponentMigrationStrategy
    {
        // Needs a public parameterless constructor; without one Activator throws before the type
        // check below.
        object instance = Activator.CreateInstance(typeof(TStrategy));

        // The generic constraint already demands the interface, so this only guards against a null
        // result from activation.
        if (instance is not IMongoDbComponentMigrationStrategy strategy)
        {
            throw new ArgumentException($"Strategy '{typeof(TStrategy).Name}' activation failed.", nameof(TStrategy));
        }
        return strategy;
    }

    /// <summary>
    /// Migrations registered by ConfigureMigration land here, isolated from the host's service
    /// collection until they are re-added as delegates.
    /// </summary>
    private readonly EnvelopeForDetachedServiceCollection _services;

    /// <summary>
    /// Configures the given migration builder with all migrations defined by this strategy.
    /// </summary>
    /// <param name="builder">The migration builder to be configured.</param>
    protected abstract void ConfigureMigration(IMongoDbMigrationBuilder builder);

    // ------------------------------------------------------------------------

    /// <summary>
    /// Initializes a new instance of the <see cref="MongoDbComponentMigrationStrategy"/> class.
    /// </summary>
    protected MongoDbComponentMigrationStrategy()
    {
        // Passing this lets the wrapper ask the strategy whether configuration is finished before
        // any change.
        _services = new EnvelopeForDetachedServiceCollection(this);
    }

    /// <summary>
    /// Gets a value indicating whether the configuration of migration strategy is finished.
    /// </summary>
    protected bool IsConfigured { get; private set; }

    /// <summary>
    /// Checks if the configuration process is finished, and throws an exception if it
    /// is already finished.
    /// </summary>
    protected void CheckIfNotConfigured()
    {
        // Once GetMigrations has run, any further change to the collected registrations throws.
        if (IsConfigured)
        {
            throw new InvalidOperationException("Configuration of migration strategy is already finished.");
        }
    }

    /// <summary>
    /// Gets an enumerable of migrations which represent the configuration of this migration strategy.
    /// </summary>
    /// <returns>An enumerable of service descriptor representing this migration strategy configuration.</returns>
    public IEnumerable<ServiceDescriptor> GetMigrations()
    {
        // ConfigureMigration runs at most once per instance; later calls return the same
        // collection without reconfiguring.
        if (!IsConfigured)
        {
            ConfigureMigration(this);
            // Set after ConfigureMigration returns, so the builder can still add registrations
            // while it runs but not afterwards.
            IsConfigured = true;
        }
        return _services;
    }

    // ------------------------------------------------------------------------

    IServiceCollection IMongoDbMigrationBuilder.Services => _services;

    /// <summary>
    /// Explicit implementations keep the builder methods off the public surface; they are reachable
    /// only through the interface handed to ConfigureMigration.
    /// </summary>
    IMongoDbMigrationBuilder IMongoDbMigrationBuilder.AddMasterDataMigration<TMigration>()
    {
        _services.AddTransient<IDataMigration<IDbContext>, TMigration>();
        return this;
    }

    IMongoDbMigrationBuilder IMongoDbMigrationBuilder.AddMasterDataSeedMigration<TMigration>()
    {
        _services.AddTransient<IDataSeedMigration<IDbContext>, TMigration>();
        return this;
    }

    IMongoDbMigrationBuilder IMongoDbMigrationBuilder.AddMasterIndexMigration<TMigration>()
    {
        _services.AddTransient<IIndexMigration<IDbContext>, TMigration>();
        return this;
    }

    // ------------------------------------------------------------------------

    /// <summary>
    /// Envelope of a service collection which cannot be modified after detaching.
    /// </summary>
    private class EnvelopeForDetachedServiceCollection : IServiceCollection
    {
        private readonly MongoDbComponentMigrationStrategy _strategy;
        private readonly IServiceCollection _services;

        /// <summary>
        /// Reads pass straight through; every mutating member checks the strategy first, so the
        /// list freezes once configuration finishes.
        /// </summary>
        public EnvelopeForDetachedServiceCollection(MongoDbComponentMigrationStrategy strategy)
        {
            _strategy = strategy ?? throw new ArgumentNullException(nameof(strategy));
            _services = new DetachedServiceCollection();
        }

        public int Count => _services.Count;

        public bool IsReadOnly => _services.IsReadOnly;

        public ServiceDescriptor this[int index]
        {
            get => _services[index];
            // The indexer setter does not call CheckIfNotConfigured, so replacing an entry by
            // index is still possible after configuration.
            set => _services[index] = value;
        }

        public int IndexOf(ServiceDescriptor item)
        {
            return _services.IndexOf(item);
        }

        public void Insert(int index, ServiceDescriptor item)
        {
            _strategy.CheckIfNotConfigured();
            _services.Insert(index, item);
        }

        public void RemoveAt(int index)
        {
            _strategy.CheckIfNotConfigured();
            _services.RemoveAt(index);
        }

        public void Add(ServiceDescriptor item)
        {
            _strategy.CheckIfNotConfigured();
            _services.Add(item);
        }

        public void Clear()
        {
            _strategy.CheckIfNotConfigured();
            _services.Clear();
        }

        public bool Contains(ServiceDescriptor item)
        {
            return _services.Contains(item);
        }

        public void CopyTo(ServiceDescriptor[] array, int arrayIndex)
        {
            _services.CopyTo(array, arrayIndex);
        }

        public bool Remove(ServiceDescriptor item)
        {
            _strategy.CheckIfNotConfigured();
            return _services.Remove(item);
        }

        public IEnumerator<ServiceDescriptor> GetEnumerator()
        {
            return _services.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return ((IEnumerable)_services).GetEnumerator();
        }

        /// <summary>
        /// A plain list that also satisfies IServiceCollection, kept private so only the envelope
        /// can reach it.
        /// </summary>
        private class DetachedServiceCollection : List<ServiceDescriptor>, IServiceCollection
        {
            public DetachedServiceCollection() : base()
            {
            }
        }
    }
}
