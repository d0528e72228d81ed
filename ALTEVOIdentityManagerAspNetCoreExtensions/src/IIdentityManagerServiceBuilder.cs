using ALTEVO.Core.Localization;
using ALTEVO.IdentityManager.AspNetCore.Services;
using System.Reflection;

namespace ALTEVO.IdentityManager.AspNetCore.Extensions;

/// <summary>
/// Fluent builder that records the application's identity-manager metadata. Each setter returns the
/// same builder so calls can be chained.
/// </summary>
public interface IIdentityManagerServiceBuilder
{
    /// <summary>
    /// The authorization health check reports Unhealthy while this is unset.
    /// </summary>
    IIdentityManagerServiceBuilder SetApplicationName(LocalizedValue<string> applicationName);

    /// <summary>
    /// Nastavi aplikaci, ktera bude karet za metadata.
    /// <para>
    /// Základní identifikátor aplikace v IDM je jednoznačné <c>ApplicationCode</c>. ServiceCode je nadstavbový identifikátor,
    /// který umožnuje izolovat role a práva mezi službami, které používají stejný kód aplikace.
    /// </para>
    /// </summary>
    /// <param name="options">Options</param>
    /// <param name="serviceCode">
    /// Service code. 
    /// <para>
    /// Pokud je provolán autorizační endpoint s ServiceCode, 
    /// pak budou dotazovaný pouze nad objekty s serviceCode a nebo nad ApplicationCode pokud service code není uveden v requestu.
    /// </para>
    /// </param>
    /// <param name="apiLocalizationResourceName">
    /// Název lokalizačního resource ve kterém jsou uloženy definice prostředků API.
    /// Pokud je parametr null pak se do ApplicationContextu zavede název vlastního webového API.
    /// </param>
    IIdentityManagerServiceBuilder SetApiAuthorization(Action<ApiAuthorizationMetadataBuilder> options, string? serviceCode = null, string? apiLocalizationResourceName = null);

    /// <summary>
    /// Nastavi externí soubor s definicí práv k objektům v rámci služby.
    /// </summary>
    IIdentityManagerServiceBuilder SetBuiltInRightObjects(Assembly assembly,  string embeddedResourceName);

    /// <summary>
    /// Nastavi externí soubor s definicí rolí pro služby.
    /// </summary>
    IIdentityManagerServiceBuilder SetBuiltInRoles(Assembly assembly, string embeddedResourceName);

    /// <summary>
    /// Required for a healthy authorization check, together with the roles file and the application
    /// name.
    /// </summary>
    IIdentityManagerServiceBuilder SetBuiltInRoleAuthorizations(Assembly assembly, string embeddedResourceName);
    /// <summary>
    /// Records the assembly that holds the worker units taking part in tenant creation.
    /// </summary>
    IIdentityManagerServiceBuilder SetTenantCreationParticipant(Assembly workerUnitsAssembly);
}
