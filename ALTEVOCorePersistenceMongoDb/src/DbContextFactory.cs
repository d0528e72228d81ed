/*
 * Creates IDbContext implementations through ActivatorUtilities. Each one gets an
 * IOptions<MongoDbConnectionOptions> built either from a named configuration section or from an
 * options object the caller supplies; the remaining constructor arguments are resolved from the
 * service provider. The overloads that take a type check that it implements IDbContext before any
 * options are built.
 */
using System;
using ALTEVO.Core.Persistence.MongoDb.Options;
using Microsoft.Extensions.Configuration;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.Options;

namespace ALTEVO.Core.Persistence.MongoDb
{
    public class DbContextFactory
    {
        protected IServiceProvider ServiceProvider { get; }

        public DbContextFactory(IServiceProvider serviceProvider)
        {
            ServiceProvider = serviceProvider;
        }

        public IOptions<MongoDbConnectionOptions> BindOptions(string sectionName)
        {
            // Null and empty section names both throw ArgumentNullException.
            if (string.IsNullOrEmpty(sectionName))
                throw new ArgumentNullException(nameof(sectionName));

            // Each call binds into a new options instance, separate from any IOptions registered
            // in the container. Keys missing from the section keep their default values.
            var options = new MongoDbConnectionOptions();
            // Throws when IConfiguration is not registered.
            var config = ServiceProvider.GetRequiredService<IConfiguration>();
            config.GetSection(sectionName).Bind(options);
            return Microsoft.Extensions.Options.Options.Create(options);
        }

        public T CreateDbContext<T>(string optionsSectionName) where T : class, IDbContext
        {
            var optionsProvider = BindOptions(optionsSectionName);
            // ActivatorUtilities matches the given options object to the constructor's IOptions
            // parameter and resolves the other parameters, such as IServiceProvider, from the
            // container.
            return ActivatorUtilities.CreateInstance<T>(ServiceProvider, optionsProvider);
        }

        public IDbContext CreateDbContext(string optionsSectionName, Type dbContextType)
        {
            if (dbContextType == null)
                throw new ArgumentNullException(nameof(dbContextType));
            
            // Checked before binding, so a wrong type fails without reading configuration.
            if (typeof(IDbContext).IsAssignableFrom(dbContextType) == false)
            {
                throw new ArgumentException(
                    $"Type \'{dbContextType.Name}\' isn\'t assignable to \'{nameof(IDbContext)}\'.",
                    nameof(dbContextType));
            }
            
            var optionsProvider = BindOptions(optionsSectionName);
            return (IDbContext)ActivatorUtilities.CreateInstance(ServiceProvider, dbContextType, optionsProvider);
        }

        public T CreateDbContext<T>(MongoDbConnectionOptions options) where T : class, IDbContext
        {
            if (options == null)
                throw new ArgumentNullException(nameof(options));

            // Wraps the caller's options object so it can be handed to the same constructor shape
            // as the configuration-based overloads.
            var optionsProvider = Microsoft.Extensions.Options.Options.Create(options);
            return ActivatorUtilities.CreateInstance<T>(ServiceProvider, optionsProvider);
        }

        public IDbContext CreateDbContext(MongoDbConnectionOptions options, Type dbContextType)
        {
            if (options == null)
                throw new ArgumentNullException(nameof(options));
            
            if (dbContextType == null)
                throw new ArgumentNullException(nameof(dbContextType));
            
            // Same check as the section-based overload, after both arguments are checked for null.
            if (typeof(IDbContext).IsAssignableFrom(dbContextType) == false)
            {
                throw new ArgumentException(
                    $"Type \'{dbContextType.Name}\' isn\'t assignable to \'{nameof(IDbContext)}\'.",
                    nameof(dbContextType));
            }
            
            var optionsProvider = Microsoft.Extensions.Options.Options.Create(options);
            return (IDbContext)ActivatorUtilities.CreateInstance(ServiceProvider, dbContextType, optionsProvider);
        }
    }
}
