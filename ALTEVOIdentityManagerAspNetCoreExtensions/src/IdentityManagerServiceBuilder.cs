/*
 * Collects the choices an application makes while setting up identity management and keeps them as
 * properties for later readers. The startup extensions create one instance and register it as a
 * singleton, so anything set on it is visible through that registration. The built-in roles, role
 * authorizations and right objects setters each store an assembly and an embedded resource name.
 * SetApiAuthorization builds an API authorization metadata builder from configuration and hands it
 * to a callback. SetTenantCreationParticipant registers services directly on the shared
 * collection. Every setter returns the same instance, so calls can be chained.
 */
using ALTEVO.Core.Localization;
using Microsoft.Extensions.Configuration;
using Microsoft.Extensions.DependencyInjection;
using System.Reflection;
using ALTEVO.IdentityManager.AspNetCore.Services;
using ALTEVO.IdentityManager.Connector;

namespace ALTEVO.IdentityManager.AspNetCore.Extensions
{
    /// <inheritdoc cref="IIdentityManagerServiceBuilder" />
    internal class IdentityManagerServiceBuilder : IIdentityManagerServiceBuilder
    {
        /// <summary>
        /// Keeps the caller's service collection and configuration rather than copies, so
        /// registrations made later through Services land in the application's own collection.
        /// </summary>
        public IdentityManagerServiceBuilder
        (
            IServiceCollection services,
            IConfiguration configuration
        )
        {
            Services = services;
            Configuration = configuration;
            // Starts from an empty localized value, so ApplicationName is not null before
            // SetApplicationName is called.
            ApplicationName = new LocalizedValue<string>();
        }

        /// <inheritdoc />
        public IServiceCollection Services { get; }

        /// <inheritdoc />
        public IConfiguration Configuration { get; }

        /// <inheritdoc />
        public Assembly? BuiltInRolesAssembly { get; private set; }

        /// <inheritdoc />
        public string? BuiltInRolesEmbeddedResourceFile { get; private set; }

        /// <inheritdoc />
        public Assembly? BuiltInRoleAuthorizationsAssembly { get; private set; }

        /// <inheritdoc />
        public string? BuiltInRoleAuthorizationsEmbeddedResourceFile { get; private set; }

        /// <inheritdoc />
        public Assembly? BuiltInRightObjectsAssembly { get; private set; }

        /// <inheritdoc />
        public string? BuiltInRightObjectsEmbeddedResourceFile { get; private set; }

        /// <inheritdoc />
        public ApiAuthorizationMetadataBuilder? ApiAuthorizationMetadataBuilder { get; private set; }

        /// <inheritdoc />
        public LocalizedValue<string> ApplicationName { get; private set; }

        /// <inheritdoc />
        public IIdentityManagerServiceBuilder SetBuiltInRoles
        (
            Assembly assembly,
            string embeddedResourceName
        )
        {
            // Both values are stored exactly as given, with no check that the resource exists in
            // the assembly; a second call overwrites the first pair.
            BuiltInRolesAssembly = assembly;
            BuiltInRolesEmbeddedResourceFile = embeddedResourceName;

            return this;
        }

        /// <inheritdoc />
        public IIdentityManagerServiceBuilder SetBuiltInRoleAuthorizations
        (
            Assembly assembly,
            string embeddedResourceName
        )
        {
            // Works like SetBuiltInRoles: the assembly and resource name are stored unchecked, and
            // a later call replaces them.
            BuiltInRoleAuthorizationsAssembly = assembly;
            BuiltInRoleAuthorizationsEmbeddedResourceFile = embeddedResourceName;

            return this;
        }

        /// <inheritdoc />
        public IIdentityManagerServiceBuilder SetApiAuthorization
        (
            Action<ApiAuthorizationMetadataBuilder> options,
            string? serviceCode = null,
            string? apiLocalizationResourceName = null
        )
        {
            // The configuration indexer returns null when the key is absent, and that null is
            // passed on to the metadata builder as the application code.
            string applicationCode = Configuration["AuthorizationServiceOptions:ApplicationCode"];

            string authorizationServiceCode = "API-REST";

            // With no service code the result is "API-REST"; with serviceCode "X" it is
            // "API-RESTX", the suffix joined with no separator.
            string apiServiceCode = serviceCode is null
                ? authorizationServiceCode
                : $"{authorizationServiceCode}{serviceCode}";

            ApiAuthorizationMetadataBuilder = new ApiAuthorizationMetadataBuilder
            (
                applicationCode,
                null,
                apiLocalizationResourceName,
                apiServiceCode
            );

            // The property is assigned before the callback runs, so the callback configures the
            // same object that readers of ApiAuthorizationMetadataBuilder later see; calling this
            // method again discards the earlier builder and its settings.
            options(ApiAuthorizationMetadataBuilder);

            return this;
        }

        /// <inheritdoc />
        public IIdentityManagerServiceBuilder SetBuiltInRightObjects
        (
            Assembly assembly,
            string embeddedResourceName
        )
        {
            BuiltInRightObjectsAssembly = assembly;
            BuiltInRightObjectsEmbeddedResourceFile = embeddedResourceName;

            return this;
        }

        /// <inheritdoc />
        public IIdentityManagerServiceBuilder SetApplicationName(LocalizedValue<string> applicationName)
        {
            ApplicationName = applicationName;

            return this;
        }

        /// <inheritdoc />
        public IIdentityManagerServiceBuilder SetTenantCreationParticipant(Assembly workerUnitsAssembly)
        {
            var tenantCreationUnitInterface = typeof(IdentityManager.Contracts.TenantCreation.ITenantCreationUnit);

            // The service type is registered as itself, scoped, so a new instance is created for
            // each scope.
            Services.AddScoped(typeof(IdentityManager.AspNetCore.Extensions.Services.TenantCreationService));

            // Uses the Scrutor scan to find every class in the given assembly that can be assigned
            // to the tenant creation unit interface, and registers each one as transient under all
            // the interfaces it implements.
            Services.Scan
            (scan => scan.FromAssemblies
                    (workerUnitsAssembly)
                .AddClasses
                    (classes => classes.AssignableTo(tenantCreationUnitInterface))
                .AsImplementedInterfaces()
                .WithTransientLifetime()
            );

            return this;
        }
    }
}
