/*
 * Wires up the sequence-number feature for dependency injection. The public non-generic overload
 * registers only persistence: the BSON class map, the repositories, the tenant repository accessor
 * and the index migration. The generic overload runs that step first, then adds the facade and
 * service, then scans assemblies for command and query handlers. None of the shown methods reads
 * configuration; they only pass it along.
 */
using ALTEVO.Core.Domain;
using ALTEVO.Core.Multitenancy.MongoDb.Extensions;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Extensions;
using ALTEVO.Core.Persistence.MongoDb.Migrations;
using ALTEVO.Core.Processing;
using SYTANIA.DMS.Persistence.Migrations;
using SYTANIA.NEO.CL.Morpheus.Core;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Commands;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.CommandHandlers;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Entities;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Facades;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.MongoDb.Repositories;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Queries;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.QueryHandler;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Repositories;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Services;
using Microsoft.Extensions.Configuration;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.DependencyInjection.Extensions;
using MongoDB.Bson.Serialization;
using Scrutor;
using System.Linq.Expressions;

namespace SYTANIA.NEO.CL.Morpheus.SequenceNumbers
{
    public static class StartupMorpheusSequenceNumbers
    {
        public static IServiceCollection AddMorpheusSequenceNumbersMongoDb(this IServiceCollection services, IConfiguration configuration)
        {
            // The driver keeps class maps in a process-wide registry and rejects a second map for
            // the same type, so this overload should run once per process.
            BsonClassMap.RegisterClassMap<SequenceNumber>(map =>
            {
                map.AutoMap();
                // Stored fields that SequenceNumber does not declare are skipped instead of making
                // deserialization fail.
                map.SetIgnoreExtraElements(true);

            });
            services = services.AddRepository<ISequenceNumberRepository, ISequenceNumberReadOnlyRepository, SequenceNumberRepository>();


            services = services.AddTenantRepositoryAccessor<ISequenceNumberRepository, ISequenceNumberReadOnlyRepository, SequenceNumberRepository>();

            // This registration is what makes the index migration run for each tenant database.
            services.AddHybridMongoDbMigration()
                    .AddTenantIndexMigration<SequenceNumberIndexMigration_205_3>();


            return services;
        }


        public static IServiceCollection AddMorpheusSequenceNumbersMongoDb<TOptions>(this IServiceCollection services, IConfiguration configuration) where TOptions : class, IBaseOptions
        {
            services = AddMorpheusSequenceNumbersMongoDb(services, configuration);

            services = services.AddMorpheusSequenceNumbers<TOptions>(configuration);

            return services;
        }


        private static IServiceCollection AddMorpheusSequenceNumbers<TOptions>(this IServiceCollection services, IConfiguration configuration) where TOptions : class, IBaseOptions
        {
            // TryAddTransient leaves any facade or service the host registered earlier in place,
            // so a host can override these only by registering first. The facade is closed over
            // the caller's TOptions.
            services.TryAddTransient<ISequenceNumberFacade, SequenceNumberFacade<TOptions>>();
            services.TryAddTransient<ISequenceNumberService, SequenceNumberService>();

            // This call has no type arguments, so it binds to the non-generic private overload
            // below, which does the scanning.
            services = services.AddMorpheusSequenceNumbers(configuration);

            return services;
        }

        private static IServiceCollection AddMorpheusSequenceNumbers(this IServiceCollection services, IConfiguration configuration)
        {
            // Scrutor registers every class in the assembly of
            // SequenceNumberGenerateCommandHandler that implements ICommandHandler<,> or
            // ICommandHandler<>, under each interface it implements, as transient. The second
            // FromAssembliesOf names the same assembly and only changes the interface filter.
            services.Scan(scan => scan
                    .FromAssembliesOf(typeof(SequenceNumberGenerateCommandHandler))
                    .AddClasses(classes => classes.AssignableTo(typeof(ICommandHandler<,>)))
                        .AsImplementedInterfaces()
                        .WithTransientLifetime()
                     .FromAssembliesOf(typeof(SequenceNumberGenerateCommandHandler))
                    .AddClasses(classes => classes.AssignableTo(typeof(ICommandHandler<>)))
                        .AsImplementedInterfaces()
                        .WithTransientLifetime());
            // Query handlers are found the same way, from the assembly of
            // GetAllSequenceNumbersQueryHandler, and registered as transient under their
            // interfaces.
            services.Scan(scan => scan
                    .FromAssembliesOf(typeof(GetAllSequenceNumbersQueryHandler))
                    .AddClasses(classes => classes.AssignableTo(typeof(IQueryHandler<,>)))
                        .AsImplementedInterfaces()
                        .WithTransientLifetime());

            return services;
        }
    }
}
