using Microsoft.Extensions.DependencyInjection;
using ALTEVO.Core.Persistence.Audit;
using ALTEVO.Core.Persistence.MongoDb.Audit;
using IAuditProvider = ALTEVO.Core.Persistence.MongoDb.Audit.IAuditProvider;

namespace ALTEVO.Core.Persistence.MongoDb.Extensions;

/// <summary>
/// Registers the audit scope, the audit provider factory binding and a process-wide BSON object
/// serializer.
/// </summary>
public static class MongoDbAuditServiceCollectionExtensions
{
    /// <summary>
    /// Process-wide flag so the global serializer is registered once even when audit is added to
    /// several service collections.
    /// </summary>
    private static bool _isSerializerRegistered;

    /// <summary>
    /// Registers MongoDB audit infrastructure with the default provider.
    /// </summary>
    /// <param name="services">Service collection.</param>
    /// <param name="optionsSectionName">
    /// Optional configuration section name containing MongoDB connection options.
    /// Defaults to <c>MasterConnectionOptions</c>.
    /// </param>
    /// <returns>The same service collection to support fluent chaining.</returns>
    public static IServiceCollection AddMongoDbAudit(
        this IServiceCollection services,
        string optionsSectionName = "MasterConnectionOptions")
    {
        return services.AddMongoDbAudit<AnnotatedAuditProvider>(optionsSectionName);
    }

    /// <summary>
    /// Registers MongoDB audit infrastructure using the specified audit provider type.
    /// </summary>
    /// <typeparam name="TAuditProvider">Concrete audit provider implementation.</typeparam>
    /// <param name="services">Service collection.</param>
    /// <param name="optionsSectionName">
    /// Configuration section name containing MongoDB connection options used to resolve audit settings.
    /// </param>
    /// <returns>The same service collection to support fluent chaining.</returns>
    public static IServiceCollection AddMongoDbAudit<TAuditProvider>(
        this IServiceCollection services,
        string optionsSectionName = "MasterConnectionOptions")
        where TAuditProvider : class, IAuditProvider
    {
        // BsonSerializer.RegisterSerializer throws if a serializer for object is already
        // registered, so a second call has to be skipped.
        if (!_isSerializerRegistered)
        {
            // The predicate accepting every type lets values typed as object, such as
            // AuditEntry.Snapshot, be serialized and deserialized whatever their runtime type.
            var objectSerializer = new MongoDB.Bson.Serialization.Serializers.ObjectSerializer(
                type => true); // Use true if the type can safely serialize itself as an 'object'

            // This registration is global to the process, not to this service collection, and it
            // affects every object-typed member mapped afterwards.
            MongoDB.Bson.Serialization.BsonSerializer.RegisterSerializer(objectSerializer);
            _isSerializerRegistered = true;
        }

        // Register IAuditScope with scoped lifetime to maintain context across DbContext resolutions
        services.AddScoped<IAuditScope, AuditScope>();

        // Transient, so each resolution builds a provider from the current scope's services,
        // including the scoped IAuditScope.
        services.AddTransient<IAuditProvider>(sp =>
        {
            // The factory gets the resolving provider, so scoped dependencies come from the
            // caller's scope.
            var factory = new AuditProviderFactory(sp);
            // Use the options section explicitly supplied by the caller to ensure
            // factory and configuration resolution use the same MongoDB options path.
            return factory.CreateAuditProvider<TAuditProvider>(optionsSectionName);
        });

        return services;
    }
}
