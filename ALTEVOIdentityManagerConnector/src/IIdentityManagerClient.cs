using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.IdentityManager.Contracts;
using ALTEVO.IdentityManager.Contracts.Filters;
using ALTEVO.IdentityManager.Contracts.MetadataImports;

namespace ALTEVO.IdentityManager.Connector;

/// <summary>
/// Describes IdentityManager endpoints that can be consumed by other services.
/// </summary>
public interface IIdentityManagerClient
{
    /// <summary>
    /// Gets account by user id.
    /// </summary>
    /// <param name="userId">Identifier of user.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>AccountModel, if user id exists. ApiException is thrown when not exists.</returns>
    [Obsolete("Use Accounts.GetAccountByIdAsync instead", true)]
    Task<AccountModel> GetAccountAsync(string userId, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Gets organization by id.
    /// </summary>
    /// <param name="organizationId">Identifier of organization.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>OrganizationModel, if organization id exists. ApiException is thrown when not exists.</returns>
    Task<OrganizationModel> GetOrganizationAsync(string organizationId, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Gets organizations by search request.
    /// </summary>
    /// <param name="pagingFilter">Search request parameters.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>Search result collection.</returns>
    Task<CollectionResult<OrganizationModel>> GetOrganizationsAsync(PagingFilter pagingFilter, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Gets organization by code.
    /// </summary>
    /// <param name="organizationCode">Code of organization.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>OrganizationModel</returns>
    Task<OrganizationModel> GetOrganizationByCodeAsync(string organizationCode, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Gets organization by identification number and country code
    /// </summary>
    /// <param name="identificationNumber">Identificarion number</param>
    /// <param name="countryCode">Country code</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>OrganizationModel</returns>
    Task<OrganizationModel> GetOrganizationByIdentificationNumberAndCountryCodeAsync(string identificationNumber, string countryCode, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Uploads definition specified for application module to IdentityManager service and imports it to IdentityManager database.
    /// Use this action for importing your own definition.
    /// </summary>
    /// <param name="definition">Definition of application via view model.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>Task of ImportResult object that represents how many rights objects and groups has been imported/updated/removed.</returns>
    [Obsolete("Use ImportRightsObjectsDefinitionAsync instead")]
    Task<BuiltInRightsObjectImportModel> ImportApplicationRightsObjectsDefinitionAsync(ApplicationRightsObjectsDefinition definition, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Gets filtered external management accounts and person roles.
    /// </summary>
    /// <param name="filter">Filter filled by person and person role codes specific to application/tenant.</param>
    /// <param name="pagingFilter">Filter for pagination.</param>
    /// <param name="includeCode">If true, code is returned with person and external management account in result model.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>Search result collection.</returns>
    Task<CollectionResult<ExternalManagementAccountPersonModel>> GetExternalManagementAccountPersonAsync(ExternalManagementAccountPersonQueryFilter filter, PagingFilter pagingFilter, bool includeCode, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Gets filtered external management accounts and person roles.
    /// </summary>
    /// <param name="filter">Filter filled by person and person role codes specific to application/tenant.</param>
    /// <param name="pagingFilter">Filter for pagination.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>Search result collection.</returns>
    Task<CollectionResult<ExternalManagementAccountPersonModel>> GetExternalManagementAccountPersonAsync(ExternalManagementAccountPersonQueryFilter filter, PagingFilter pagingFilter, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Creates or updates given model of external management account and person.
    /// </summary>
    /// <param name="model">External management account and person model filled by person and person role codes specific to application/tenant.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>External management account and person model.</returns>
    Task<ExternalManagementAccountPersonModel> CreateOrUpdateExternalManagementAccountAndPersonAsync(ExternalManagementAccountPersonCreateOrUpdate model, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Gets the collection of persons in given role.
    /// </summary>
    /// <param name="roleCode">Specific role code.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>Search result collection.</returns>
    Task<CollectionResult<RolePersonAccountModel>> GetRoleMembersAsync(string roleCode, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Creates a new role.
    /// </summary>
    /// <param name="model">model filled with values specific to application/tenant</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>Created role.</returns>
    Task<RoleModel> CreateRoleAsync(RoleModelCreate model, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Creates a new account role.
    /// </summary>
    /// <param name="model">model filled with values specific to application/tenant</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>Created account role.</returns>
    Task<AccountRoleModel> CreateAccountRoleAsync(AccountRoleModelCreate model, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Uploads definition specified for application module to IdentityManager service and imports it to IdentityManager database.
    /// Use this action for importing your own definition.
    /// </summary>
    /// <param name="definition">Definition of application via view model.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>Task of ImportResult object that represents how many rights objects and groups has been imported/updated/removed.</returns>
    Task<BuiltInRightsObjectImportModel> ImportRightsObjectsDefinitionAsync(ApplicationRightsObjectsDefinition definition, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Checks if rights objects are imported for given application. Checks versions of imported rights objects.
    /// </summary>
    /// <param name="applicationCode">Application code.</param>
    /// <param name="featureCode">Application feature code.</param>
    /// <param name="version">Application feature version.</param>
    /// <param name="ct">Async cancellation token.</param>
    Task<bool> CheckRightObjectsDefinitionAsync(string applicationCode, string featureCode, string version, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Checks if roles are imported for given application. Checks versions of imported roles.
    /// </summary>
    /// <param name="applicationCode">Application code.</param>
    /// <param name="featureCode">Application feature code.</param>
    /// <param name="version">Application feature version.</param>
    /// <param name="ct">Async cancellation token.</param>
    Task<bool> CheckRolesDefinitionAsync(string applicationCode, string featureCode, string version, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Uploads definition specified for application module to IdentityManager service and imports it to IdentityManager database.
    /// Use this action for importing your own definition.
    /// </summary>
    /// <param name="definition">Definition of application via view model.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>Task of ImportResult object that represents how many roles has been imported/updated/removed.</returns>
    Task<BuiltInRoleImportModel> ImportRolesDefinitionAsync(ApplicationRolesDefinition definition, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Checks if role authorizations are imported for given application. Checks versions of imported role authorizations.
    /// </summary>
    /// <param name="applicationCode">Application code.</param>
    /// <param name="featureCode">Application feature code.</param>
    /// <param name="version">Application feature version.</param>
    /// <param name="ct">Async cancellation token.</param>
    Task<bool> CheckRoleAuthorizationDefinitionAsync(string applicationCode, string featureCode, string version, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Uploads definition specified for application module to IdentityManager service and imports it to IdentityManager database.
    /// Use this action for importing your own definition.
    /// </summary>
    /// <param name="definition">Definition of application via view model.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>Task of ImportResult object that represents how many role authorizations has been imported/updated/removed.</returns>
    Task<BuiltInRoleAuthorizationImportModel> ImportRoleAuthorizationDefinitionAsync(ApplicationRoleAuthorizationDefinition definition, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Gets person accounts for given filter.
    /// </summary>
    /// <param name="filter">Filter for accounts.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>Search result collection.</returns>
    Task<CollectionResult<PersonAccountFlatModel>> GetPersonAccountsFlatAsync(PersonAccountFilter filter, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Gets API client for accounts.
    /// </summary>
    IIdentityManagerClientAccountEndpoint Accounts { get; }
    /// <summary>
    /// Gets API client for applications.
    /// </summary>
    IIdentityManagerClientApplicationsEndpoint Applications { get; }
    /// <summary>
    /// Gets API client for authorization.
    /// </summary>
    IIdentityManagerClientAuthorizationEndpoint Authorization { get; }
    /// <summary>
    /// Gets API client for rights object tenancy groups.
    /// </summary>
    IIdentityManagerClientRightsObjectGroupsEndpoint RightsObjectGroups { get; }
    /// <summary>
    /// Gets API client for rights object group options.
    /// </summary>
    IIdentityManagerClientRightsObjectGroupOptionsEndpoint RightsObjectGroupOptions { get; }
    /// <summary>
    /// Gets API client for licenses.
    /// </summary>
    IIdentityManagerClientLicensesEndpoint Licenses { get; }
    /// <summary>
    /// Gets API client for roles.
    /// </summary>
    IIdentityManagerClientRolesEndpoint Roles { get; }

    /// <summary>
    /// Gets API client for process actions.
    /// </summary>
    IIdentityManagerClientProcessEndpoint Process { get; }

    /// <summary>
    /// Gets API client for tenant requests.
    /// </summary>
    IIdentityManagerClientTenantRequestsEndpoint TenantRequests { get; }
}
