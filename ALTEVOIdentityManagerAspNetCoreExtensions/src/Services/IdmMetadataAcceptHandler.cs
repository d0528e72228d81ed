/*
 * Seeds built-in authorization metadata into the identity manager when an authorization metadata
 * accept message arrives for the IDM application code. HandleAsync filters the message.
 * ImportAuthorizationMetadataAsync then opens a runtime context scope, gives it a platform client
 * principal and the default locale, and resolves the importer handler and exchange provider from
 * that scope. It makes sure the application's right-object group exists, then imports API rights,
 * right objects, roles and role authorizations in that order, each only when the builder supplies
 * its source. Every import except roles is skipped when the identity manager already reports the
 * same application, feature and version.
 */
using ALTEVO.Core.MetadataExchange;
using ALTEVO.Core.MetadataExchange.Contracts;
using ALTEVO.IdentityManager.AspNetCore.Authorization.Config;
using ALTEVO.IdentityManager.AspNetCore.Services;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using Newtonsoft.Json;
using Pathoschild.Http.Client;
using ALTEVO.Core.Domain.Contracts.Helpers;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Identity;
using ALTEVO.Core.Identity.Contexts;
using ALTEVO.Core.Identity.Options;
using ALTEVO.IdentityManager.Contracts;
using ALTEVO.IdentityManager.Contracts.MetadataImports;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.FileProviders;
using System;
using System.IO;
using System.Net;
using System.Text.Json;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.IdentityManager.AspNetCore.Extensions.Services;

public class IdmMetadataAcceptHandler : IMetadataAcceptHandler
{
    internal const string IdmApplicationCode = "SYTANIA-IDM-AP-";

    public IdmMetadataAcceptHandler(IIdentityManagerServiceBuilder builder, IOptions<AuthorizationServiceOptions> options, IServiceProvider serviceProvider, ILogger<IdmMetadataAcceptHandler> logger)
    {
        // Cast to the concrete builder for its assembly and resource properties; an
        // IIdentityManagerServiceBuilder of any other type throws InvalidCastException here at
        // construction.
        Builder = (IdentityManagerServiceBuilder)builder;
        Options = options;
        ServiceProvider = serviceProvider;
        Logger = logger;
    }

    /// <summary>
    /// Identity manager service builder
    /// </summary>
    private IdentityManagerServiceBuilder Builder { get; }

    /// <summary>
    /// Authorization options
    /// </summary>
    private IOptions<AuthorizationServiceOptions> Options { get; }

    /// <summary>
    /// Dependency Injection - service provider
    /// </summary>
    private IServiceProvider ServiceProvider { get; }

    /// <summary>
    /// Logger
    /// </summary>
    private ILogger Logger { get; }

    public async Task HandleAsync(MetadataAccept metadataAccept, CancellationToken ct = default)
    {

        // Both comparisons are ordinal and case-sensitive, so MetadataCode must equal the enum
        // member's name exactly; any other message returns without doing anything.
        if (metadataAccept.TargetService == IdmApplicationCode && metadataAccept.MetadataCode == MetadataCodeEnum.Authorization.ToString())
            await ImportAuthorizationMetadataAsync(ct);
    }

    /// <summary>
    /// Imports the build-in metadata, when needed.
    /// </summary>
    public async Task ImportAuthorizationMetadataAsync(CancellationToken ct)
    {
        Logger.LogInformation("Initialize authorization dataseed.");

        // The scope is disposed when the using block ends, including after the rethrow below. The
        // services used for seeding are resolved from its ScopeProvider only after its security
        // and localization contexts are set.
        using (var scope = ServiceProvider.GetRequiredService<IRuntimeContextScope>())
        {
            try
            {
                var ssoAuth = scope.ScopeProvider.GetRequiredService<IOptions<SsoAuthOptions>>();

                // The principal is built from the SSO client id with the "Platform" authentication
                // type, the space owner role and the default locale, and becomes the scope's
                // request security context for the calls below.
                scope.RequestSecurityContext = new RequestSecurityContext(
                    ClaimsPrincipalBuilder
                        .CreateClientPrincipal(ssoAuth.Value.ClientId)
                        .AddAuthenticateType("Platform")
                        .AddSpaceOwnerRole()
                        .AddLocale(LocalizationContext.DefaultLanguageCode)
                        .Build());

                scope.LocalizationContext = new LocalizationContext(LocalizationContext.DefaultLanguageCode);

                var handler = scope.ScopeProvider.GetRequiredService<IMetadataImporterServiceHandler>();
                var exchangeProvider = scope.ScopeProvider.GetRequiredService<IBuiltInAuthorizationMetadataExchangeProvider>();

                // The right-objects assembly is part of this check. A service that supplies
                // only right objects also gets its application group created here.
                var anyMetadata =
                    Builder.ApiAuthorizationMetadataBuilder != null
                    || Builder.BuiltInRightObjectsAssembly != null
                    || Builder.BuiltInRolesAssembly != null
                    || Builder.BuiltInRoleAuthorizationsAssembly != null;

                // The group check runs before any of the imports and only when at least one source
                // is configured; with none, the method logs and returns without calling the
                // identity manager.
                if (anyMetadata)
                {
                    await CreateApplicationGroupIfNeededAsync(handler, ct);
                }

                // first API right objects are imported
                if (Builder.ApiAuthorizationMetadataBuilder != null)
                {
                    await ImportBuiltInApiRightsAsync(exchangeProvider, handler, ct);
                }

                if (Builder.BuiltInRightObjectsAssembly != null)
                {
                    await ImportBuiltInRightObjectsAsync(exchangeProvider, handler, ct);
                }

                if (Builder.BuiltInRolesAssembly != null)
                {
                    await ImportBuiltInRolesAsync(exchangeProvider, ct);
                }

                // A throw in any step skips the steps after it, since control goes straight to the
                // catch below.
                if (Builder.BuiltInRoleAuthorizationsAssembly != null)
                {
                    await ImportBuiltInRoleAuthorizationsAsync(exchangeProvider, handler, ct);
                }
            }
            catch (Exception ex)
            {
                Logger.LogError(ex, "Authorization data-seed failed. " + ex.Message);
                // Every failure, including one from the group check, is logged and rethrown
                // wrapped, so callers of HandleAsync see an InvalidOperationException with the
                // original as InnerException.
                throw new InvalidOperationException("Authorization data-seed failed", ex);
            }
        }
    }

    /// <summary>
    /// Probes for the group by the configured application code; a successful read, whatever it
    /// returns, means the group exists. Only an ApiException with status 404 marks it missing. Any
    /// other ApiException is wrapped and rethrown, and other exception types pass through
    /// unchanged.
    /// </summary>
    private async Task CreateApplicationGroupIfNeededAsync(IMetadataImporterServiceHandler handler, CancellationToken ct)
    {
        var applicationMissing = false;

        Logger.LogInformation("Check application group " + Options.Value.ApplicationCode);

        try
        {
            // look for the application group
            await handler.RightsObjectGroupGetByCodeAsync(Options.Value.ApplicationCode, DataAccessLevel.ReadWrite, false, ct);
        }
        catch (ApiException ex)
        {
            if (ex.Status == HttpStatusCode.NotFound)
            {
                applicationMissing = true;
            }
            else
            {
                throw new InvalidOperationException("Check application group " + Options.Value.ApplicationCode + " failed. DataSeed Built-in metadata fatal exception. " + ex.Message, ex);
            }
        }

        if (applicationMissing)
        {
            // create application group if not detected
            Logger.LogInformation("Initialize application group " + Options.Value.ApplicationCode);

            // The new group takes its code from the authorization options and its display name
            // from the builder's ApplicationName.
            var groupCreateModel = new RightObjectGroupModelCreate
            {
                Code = Options.Value.ApplicationCode,
                Name = Builder.ApplicationName
            };

            await handler.RightsObjectGroupCreateAsync(groupCreateModel, DataAccessLevel.ReadWrite, ct);
        }
        else
        {
            Logger.LogInformation("Application group " + Options.Value.ApplicationCode + " already exists.");
        }
    }

    private async Task ImportBuiltInApiRightsAsync(
        IBuiltInAuthorizationMetadataExchangeProvider exchangeProvider,
        IMetadataImporterServiceHandler handler,
        CancellationToken ct)
    {
        Logger.LogInformation("Dataseed Built-in API rights");

        // Example: if Build returns a model with an empty FeatureCode, it becomes "API-REST"
        // before serialization, and that default is part of the hashed JSON.
        var model = Builder.ApiAuthorizationMetadataBuilder.Build();
        model.FeatureCode = string.IsNullOrEmpty(model.FeatureCode) ? "API-REST" : model.FeatureCode;

        var content = System.Text.Json.JsonSerializer.Serialize(model);
        // The hash covers the model as serialized before Version is replaced, so any Version set
        // by Build is hashed and then overwritten. Identical Build output gives the same hash on
        // every start, and the check below skips the import. Any change to the metadata gives a
        // new hash and a new import.
        var contentHash = HashHelper.ComputeHash(content);

        model.Version = contentHash;


        // A true result means this application, feature and version are already stored.
        if (!await handler.CheckRightObjectsDefinitionAsync(model.ApplicationCode, model.FeatureCode, contentHash, ct))
        {
            await exchangeProvider.ImportApiRightsObjectsAsync(model, ct);
            Logger.LogInformation($"Dataseed Built-in API rights completed - ApplicationCode '{model.ApplicationCode}', Feature '{model.FeatureCode}', Version '{model.Version}'.");
        }
        else
        {
            Logger.LogInformation($"Dataseed Built-in API rights skipped - ApplicationCode '{model.ApplicationCode}', Feature '{model.FeatureCode}', Version '{model.Version}' already exists.");
        }
    }

    private async Task ImportBuiltInRightObjectsAsync(
        IBuiltInAuthorizationMetadataExchangeProvider exchangeProvider,
        IMetadataImporterServiceHandler handler,
        CancellationToken ct)
    {
        Logger.LogInformation("Dataseed Built-in right objects");

        // The resource name is looked up in the assembly with the assembly name as base namespace.
        // A name that does not match gives a not-found file whose CreateReadStream throws
        // FileNotFoundException.
        var embeddedProvider = new EmbeddedFileProvider(Builder.BuiltInRightObjectsAssembly);
        var content = string.Empty;

        using (var reader = embeddedProvider.GetFileInfo(Builder.BuiltInRightObjectsEmbeddedResourceFile).CreateReadStream())
        {
            using (StreamReader sr = new StreamReader(reader))
            {
                content = await sr.ReadToEndAsync();
            }
        }

        var model = JsonConvert.DeserializeObject<ApplicationRightsObjectsDefinition>(content);
        // A Version present in the JSON wins; the hash of the raw file text is used only when the
        // file has none. Example: a file edited but still carrying Version "1" is skipped by the
        // check if "1" was imported before.
        if (model.Version == null)
            model.Version = HashHelper.ComputeHash(content);

        if (!await handler.CheckRightObjectsDefinitionAsync(model.ApplicationCode, model.FeatureCode, model.Version, ct))
        {
            await exchangeProvider.ImportRightsObjectsAsync(model, ct);
            Logger.LogInformation($"Dataseed Built-in right objects completed - ApplicationCode '{model.ApplicationCode}', Feature '{model.FeatureCode}', Version '{model.Version}'.");
        }
        else
        {
            Logger.LogInformation($"Dataseed Built-in right objects skipped - ApplicationCode '{model.ApplicationCode}', Feature '{model.FeatureCode}', Version '{model.Version}' already exists.");
        }
    }

    /// <summary>
    /// Unlike the other steps there is no existence check, so the roles import is sent every time
    /// this step runs. Version is still filled from the file hash when the JSON has none.
    /// </summary>
    private async Task ImportBuiltInRolesAsync(IBuiltInAuthorizationMetadataExchangeProvider exchangeProvider, CancellationToken ct)
    {
        Logger.LogInformation("Dataseed Built-in roles");

        var embeddedProvider = new EmbeddedFileProvider(Builder.BuiltInRolesAssembly);
        var content = string.Empty;

        using (var reader = embeddedProvider.GetFileInfo(Builder.BuiltInRolesEmbeddedResourceFile).CreateReadStream())
        {
            using (StreamReader sr = new StreamReader(reader))
            {
                content = await sr.ReadToEndAsync();
            }
        }

        var model = JsonConvert.DeserializeObject<ApplicationRolesDefinition>(content);
        if (model.Version == null)
            model.Version = HashHelper.ComputeHash(content);

        await exchangeProvider.ImportBuiltInRolesAsync(model, ct);
        Logger.LogInformation($"Dataseed Built-in roles completed - ApplicationCode '{model.ApplicationCode}', Feature '{model.FeatureCode}', Version '{model.Version}'.");
    }

    /// <summary>
    /// Uses the same embedded-resource read and Version rule as the right-objects import, but the
    /// existence check is made against role authorization definitions.
    /// </summary>
    private async Task ImportBuiltInRoleAuthorizationsAsync(
        IBuiltInAuthorizationMetadataExchangeProvider exchangeProvider,
        IMetadataImporterServiceHandler handler,
        CancellationToken ct)
    {
        Logger.LogInformation("Dataseed Built-in role authorizations");

        var embeddedProvider = new EmbeddedFileProvider(Builder.BuiltInRoleAuthorizationsAssembly);
        var content = string.Empty;

        using (var reader = embeddedProvider.GetFileInfo(Builder.BuiltInRoleAuthorizationsEmbeddedResourceFile).CreateReadStream())
        {
            using (StreamReader sr = new StreamReader(reader))
            {
                content = await sr.ReadToEndAsync();
            }
        }

        var model = JsonConvert.DeserializeObject<ApplicationRoleAuthorizationDefinition>(content);
        if (model.Version == null)
            model.Version = HashHelper.ComputeHash(content);

        Logger.LogDebug($"Built-in role authorizations version ApplicationCode '{model.ApplicationCode}', Feature '{model.FeatureCode}', Version '{model.Version}'");

        if (!await handler.CheckRoleAuthorizationDefinitionAsync(model.ApplicationCode, model.FeatureCode, model.Version, ct))
        {
            await exchangeProvider.ImportBuiltInRoleAuthorizationsAsync(model, ct);
            Logger.LogInformation($"Dataseed Built-in role authorization completed - ApplicationCode '{model.ApplicationCode}', Feature '{model.FeatureCode}', Version '{model.Version}'.");
        }
        else
        {
            Logger.LogInformation($"Dataseed Built-in role authorization skipped - ApplicationCode '{model.ApplicationCode}', Feature '{model.FeatureCode}', Version '{model.Version}' already exists.");
        }
    }
}
