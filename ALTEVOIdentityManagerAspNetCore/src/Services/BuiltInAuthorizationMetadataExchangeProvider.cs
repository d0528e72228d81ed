/*
 * Drives built-in authorization imports by loading definitions and passing them through the
 * exchange handler. Role and role-authorization definitions can come from an embedded JSON
 * resource, deserialized with Newtonsoft.Json, or from a ready model. Rights-object imports first
 * ask the handler whether the stored definition for the application, feature and version is
 * current. If it is, they return a result holding only those three values, with no import sent.
 * Whenever an import result has a non-empty Error, its ErrorMessage is thrown as an
 * InvalidOperationException.
 */
using System.Reflection;

using ALTEVO.IdentityManager.Contracts.MetadataImports;

using Microsoft.Extensions.FileProviders;

using Newtonsoft.Json;

namespace ALTEVO.IdentityManager.AspNetCore.Services
{
    internal class BuiltInAuthorizationMetadataExchangeProvider : IBuiltInAuthorizationMetadataExchangeProvider
    {
        public BuiltInAuthorizationMetadataExchangeProvider(IBuiltInAuthorizationMetadataExchangeHandler handler)
        {
            Handler = handler;
        }

        public IBuiltInAuthorizationMetadataExchangeHandler Handler { get; }

        /// <summary>
        /// The resource name is resolved by EmbeddedFileProvider relative to the assembly, and a
        /// missing resource makes CreateReadStream throw. The JSON text is deserialized and handed
        /// to the model overload below.
        /// </summary>
        public async Task<BuiltInRoleImportModel> ImportBuiltInRolesAsync(Assembly embeddedResourceAssembly, string embeddedResourceName, CancellationToken ct)
        {
            EmbeddedFileProvider embeddedProvider = new EmbeddedFileProvider(embeddedResourceAssembly);
            string content = string.Empty;

            using (Stream? reader = embeddedProvider.GetFileInfo(embeddedResourceName).CreateReadStream())
            {
                using (StreamReader sr = new StreamReader(reader))
                {
                    content = await sr.ReadToEndAsync();
                }
            }
            ApplicationRolesDefinition? model = JsonConvert.DeserializeObject<ApplicationRolesDefinition>(content);
            return await ImportBuiltInRolesAsync(model!, ct);
        }

        public async Task<BuiltInRoleImportModel> ImportBuiltInRolesAsync(ApplicationRolesDefinition model, CancellationToken ct)
        {

            BuiltInRoleImportModel importRoleResult = await Handler.ImportRolesDefinitionAsync(model, ct);
            // Error is the test, but ErrorMessage becomes the exception text.
            if (!String.IsNullOrEmpty(importRoleResult.Error))
            {
                throw new InvalidOperationException(importRoleResult.ErrorMessage);
            }
            return importRoleResult;
        }

        /// <summary>
        /// The builder is created and the callback is run only when the server reports a change, so
        /// assembly scanning and resource loading are skipped for an unchanged version. The check
        /// uses ApiAuthorizationMetadataBuilder.FeatureCode, which must match the feature code the
        /// builder stamps on the definition.
        /// </summary>
        public async Task<BuiltInRightsObjectImportModel> ImportApiRightsObjectsAsync(string applicationCode, string applicationCodeVersion, Action<ApiAuthorizationMetadataBuilder> apiMetadataBuilderHandler, CancellationToken ct)
        {
            /* Call identity server - CheckRightObjectsDefinition - 
             * - pokud je to teda aktuální, není třeba přeposílat všechno..
             */
            bool unmodified = await Handler.CheckRightObjectsDefinitionAsync(applicationCode, ApiAuthorizationMetadataBuilder.FeatureCode, applicationCodeVersion, ct);
            if (unmodified)
            {
                // skip this import
                return new BuiltInRightsObjectImportModel()
                {
                    ApplicationCode = applicationCode,
                    FeatureCode = ApiAuthorizationMetadataBuilder.FeatureCode,
                    Version = applicationCodeVersion,
                };
            }
            ApiAuthorizationMetadataBuilder builder = new ApiAuthorizationMetadataBuilder(applicationCode, applicationCodeVersion);
            // The callback has to register assemblies or controllers here. With none registered,
            // Build returns an empty Rights list and that empty list is imported.
            apiMetadataBuilderHandler(builder);
            ApplicationRightsObjectsDefinition apiRightsObjectsModel = builder.Build();

            BuiltInRightsObjectImportModel importResult = await Handler.ImportRightsObjectsDefinitionAsync(apiRightsObjectsModel, ct);
            if (!String.IsNullOrEmpty(importResult.Error))
            {
                throw new InvalidOperationException(importResult.ErrorMessage);
            }
            return importResult;
        }
        /// <summary>
        /// Takes a ready definition, so the version check uses the model's own application code,
        /// feature code and version.
        /// </summary>
        public async Task<BuiltInRightsObjectImportModel> ImportApiRightsObjectsAsync(ApplicationRightsObjectsDefinition model, CancellationToken ct)
        {
            /* Call identity server - CheckRightObjectsDefinition - 
             * - pokud je to teda aktuální, není třeba přeposílat všechno..
             */
            bool unmodified = await Handler.CheckRightObjectsDefinitionAsync(model.ApplicationCode, model.FeatureCode, model.Version, ct);
            if (unmodified)
            {
                // skip this import
                return new BuiltInRightsObjectImportModel()
                {
                    ApplicationCode = model.ApplicationCode,
                    FeatureCode = model.FeatureCode,
                    Version = model.Version,
                };
            }

            BuiltInRightsObjectImportModel importResult = await Handler.ImportRightsObjectsDefinitionAsync(model, ct);
            if (!String.IsNullOrEmpty(importResult.Error))
            {
                throw new InvalidOperationException(importResult.ErrorMessage);
            }
            return importResult;
        }
        /// <summary>
        /// Performs the same check-then-import steps as the model overload of
        /// ImportApiRightsObjectsAsync.
        /// </summary>
        public async Task<BuiltInRightsObjectImportModel> ImportRightsObjectsAsync(ApplicationRightsObjectsDefinition model, CancellationToken ct)
        {
            /* Call identity server - CheckRightObjectsDefinition - 
             * - pokud je to teda aktuální, není třeba přeposílat všechno..
             */
            bool unmodified = await Handler.CheckRightObjectsDefinitionAsync(model.ApplicationCode, model.FeatureCode, model.Version, ct);
            if (unmodified)
            {
                // skip this import
                return new BuiltInRightsObjectImportModel()
                {
                    ApplicationCode = model.ApplicationCode,
                    FeatureCode = model.FeatureCode,
                    Version = model.Version,
                };
            }

            BuiltInRightsObjectImportModel importResult = await Handler.ImportRightsObjectsDefinitionAsync(model, ct);
            if (!String.IsNullOrEmpty(importResult.Error))
            {
                throw new InvalidOperationException(importResult.ErrorMessage);
            }
            return importResult;
        }

        /// <summary>
        /// Same embedded-JSON loading as ImportBuiltInRolesAsync, deserialized into a
        /// role-authorization definition instead.
        /// </summary>
        public async Task<BuiltInRoleAuthorizationImportModel> ImportBuiltInRoleAuthorizationsAsync(Assembly embeddedResourceAssembly, string embeddedResourceName, CancellationToken ct)
        {
            EmbeddedFileProvider embeddedProvider = new EmbeddedFileProvider(embeddedResourceAssembly);
            string content = string.Empty;

            using (Stream? reader = embeddedProvider.GetFileInfo(embeddedResourceName).CreateReadStream())
            {
                using (StreamReader sr = new StreamReader(reader))
                {
                    content = await sr.ReadToEndAsync();
                }
            }
            
            ApplicationRoleAuthorizationDefinition? model = JsonConvert.DeserializeObject<ApplicationRoleAuthorizationDefinition>(content);
            return await ImportBuiltInRoleAuthorizationsAsync(model!, ct);
        }
        /// <summary>
        /// No version check is made, so the role-authorization definition is sent on every call.
        /// </summary>
        public async Task<BuiltInRoleAuthorizationImportModel> ImportBuiltInRoleAuthorizationsAsync(ApplicationRoleAuthorizationDefinition model, CancellationToken ct)
        {
            BuiltInRoleAuthorizationImportModel importRoleAuthorizationResult = await Handler.ImportRoleAuthorizationDefinitionAsync(model, ct);
            if (!String.IsNullOrEmpty(importRoleAuthorizationResult.Error))
            {
                throw new InvalidOperationException(importRoleAuthorizationResult.ErrorMessage);
            }
            return importRoleAuthorizationResult;
        }
    }
}
