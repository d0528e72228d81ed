/*
 * Builds audit providers by reflection, filling constructor arguments from a given database
 * context and the service provider. The string overload gets connection options either from a
 * named configuration section or from the registered IOptions value. It then builds a DbContext
 * through DbContextFactory and passes it to the generic context overload. The non-generic overload
 * finds the concrete type of the registered IAuditProvider and calls that same generic overload
 * through MakeGenericMethod.
 */
using ALTEVO.Core.Persistence.MongoDb.Options;
using Microsoft.Extensions.Configuration;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.Options;
using System;
using System.Linq;
using System.Reflection;

namespace ALTEVO.Core.Persistence.MongoDb.Audit
{
    /// <summary>
    /// Represents MongoDB audit provides factory.
    /// </summary>
    public class AuditProviderFactory
    {
        /// <summary>
        /// Creates a new instance of the <see cref="AuditProviderFactory"/> class.
        /// </summary>
        /// <param name="serviceProvider">The <see cref="IServiceProvider"/> instance.</param>
        public AuditProviderFactory(IServiceProvider serviceProvider)
        {
            ServiceProvider = serviceProvider;
        }

        /// <summary>
        /// Gets the service provider.
        /// </summary>
        protected IServiceProvider ServiceProvider { get; }

        /// <summary>
        /// Creates an <see cref="IAuditProvider"/> instance.
        /// </summary>
        /// <param name="dbContext">The <see cref="IDbContext"/> instance.</param>
        /// <typeparam name="T">The <see cref="IAuditProvider"/> type.</typeparam>
        public T CreateAuditProvider<T>(IDbContext dbContext)
            where T : class, IAuditProvider
        {
            // Takes the first public constructor whose every parameter is IDbContext,
            // IServiceProvider, or a type the service provider can resolve. A parameterless
            // constructor also qualifies, because All returns true for an empty parameter list.
            var ctor = typeof(T).GetConstructors().FirstOrDefault(ctor =>
                ctor.GetParameters().All(param => param.ParameterType == typeof(IDbContext)
                    || param.ParameterType == typeof(IServiceProvider) || ServiceProvider.GetService(param.ParameterType) != null));

            // Reached when every constructor has at least one parameter that the provider cannot
            // resolve.
            if (ctor == null)
            {
                throw new InvalidOperationException($"The type '{typeof(T).Name}' must have at least one constructor" +
                    $" contains parameters of type '{typeof(IDbContext).Name}' and '{typeof(IServiceProvider).Name}'.");
            }
            // IDbContext parameters receive dbContext. Every other parameter, IServiceProvider
            // included, goes through GetService, so each service is resolved a second time after
            // the check above.
            var args = ctor.GetParameters().Select(param => param.ParameterType == typeof(IDbContext) ? dbContext : ServiceProvider.GetService(param.ParameterType)).ToArray();

            return (T)Activator.CreateInstance(typeof(T), args);
        }

        /// <summary>
        /// Creates an <see cref="IAuditProvider"/> instance.
        /// </summary>
        /// <param name="optionsSectionName">Options section name.</param>
        /// <typeparam name="T">The <see cref="IAuditProvider"/> type.</typeparam>
        public T CreateAuditProvider<T>(string optionsSectionName)
            where T : class, IAuditProvider
        {
            var options = new MongoDbConnectionOptions();
            // Only null selects the registered IOptions value; any other section name binds from
            // configuration.
            if (optionsSectionName != null)
            {
                var configuration = ServiceProvider.GetRequiredService<IConfiguration>();
                configuration.GetSection(optionsSectionName).Bind(options);
            }
            else
            {
                options = ServiceProvider.GetRequiredService<IOptions<MongoDbConnectionOptions>>().Value;
            }
            var dbContext = new DbContextFactory(ServiceProvider).CreateDbContext<DbContext>(options);

            return CreateAuditProvider<T>(dbContext);
        }

        /// <summary>
        /// Creates an <see cref="IAuditProvider"/> instance.
        /// </summary>
        /// <param name="dbContext">The <see cref="IDbContext"/> instance.</param>
        public IAuditProvider CreateAuditProvider(IDbContext dbContext)
        {
            // The registered IAuditProvider instance is resolved only to read its concrete type.
            // The generic overload then builds a new instance around dbContext.
            var auditProviderType = ServiceProvider.GetService<IAuditProvider>()?.GetType();
            if (auditProviderType != null)
            {
                // Picks the generic overload with one IDbContext parameter. The string overload is
                // excluded by its parameter type and this overload by IsGenericMethod.
                var methodTemplate = typeof(AuditProviderFactory).GetMethods().FirstOrDefault(m =>
                    m.Name == nameof(CreateAuditProvider) && m.IsGenericMethod && m.GetParameters().Length == 1
                    && m.GetParameters()[0].ParameterType == typeof(IDbContext));
                if (methodTemplate != null)
                {
                    var method = methodTemplate.MakeGenericMethod(auditProviderType);

                    // Exceptions thrown inside, such as the missing-constructor error, arrive
                    // wrapped in TargetInvocationException.
                    return (IAuditProvider)method.Invoke(this, [dbContext]);
                }
            }
            // Null when no IAuditProvider is registered.
            return null;
        }
    }
}
