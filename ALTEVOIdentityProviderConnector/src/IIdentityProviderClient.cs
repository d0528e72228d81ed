namespace ALTEVO.IdentityProvider.Connector;

using System;
using System.Collections.Generic;
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.IdentityProvider.Contracts.Client;
using ALTEVO.IdentityProvider.Contracts.Filters;
using ALTEVO.IdentityProvider.Contracts.MessageBroker;
using ALTEVO.IdentityProvider.Contracts.Tenant;
using ALTEVO.IdentityProvider.Contracts.UserInfo;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.IdentityProvider.Contracts;
using ALTEVO.IdentityProvider.Connector.Options;

/// <summary>
/// Members marked Obsolete have replacements on the grouped endpoint properties below and remain
/// here for existing callers.
/// </summary>
public interface IIdentityProviderClient
{
    /// <summary>
    /// Gets tenants.
    /// </summary>
    /// <param name="pagingFilter">Paging filter.</param>
    /// <param name="ct">Cancellation token.</param>
    /// <returns>A task representing the asynchronous operation.</returns>
    [Obsolete("Use Tenants.GetTenantsAsync() method.")]
    Task<ICollection<TenantModel>> GetTenantsAsync(PagingFilter pagingFilter, CancellationToken ct = default);

    /// <summary>
    /// Gets tenant by identifier.
    /// </summary>
    /// <param name="tenantId">Tenant id.</param>
    /// <param name="ct">Cancellation token.</param>
    /// <returns>A task representing the asynchronous operation.</returns>
    [Obsolete("Use Tenants.GetTenantByIdAsync() method.")]
    Task<TenantModel> GetTenantByIdAsync(string tenantId, CancellationToken ct = default);

    /// <summary>
    /// Gets child tenants.
    /// </summary>
    /// <param name="tenantFilter">Tenant filter.</param>
    /// <param name="includeCurrentTenant">Include current tenant.</param>
    /// <param name="ct">Cancellation token.</param>
    /// <returns>A task representing the asynchronous operation.</returns>
    Task<CollectionResult<TenantModel>> GetChildTenantsAsync(TenantFilter tenantFilter, bool includeCurrentTenant, CancellationToken ct = default);

    /// <summary>
    /// Get user info by identifier from header property.
    /// </summary>
    /// <param name="userIdentifier">User Identifier.</param>
    /// <param name="acceptNotFound">If an instance doesn't exist, return null instead of throwing an exception.</param>
    /// <param name="ct">Cancellation token.</param>
    /// <returns>A task representing the asynchronous operation.</returns>
    Task<UserInfoModel> GetUserInfoAsync(string userIdentifier, bool acceptNotFound = false, CancellationToken ct = default);

    /// <summary>
    /// Creates a client.
    /// </summary>
    /// <param name="model">Model.</param>
    /// <param name="ct">Cancellation token.</param>
    /// <returns>A task representing the asynchronous operation.</returns>
    [Obsolete("Use Clients.CreateClientAsync instead.")]
    Task<ClientModelCreateResult> CreateClientAsync(ClientModelCreate model, CancellationToken ct = default);

    /// <summary>
    /// Gets user tenants.
    /// </summary>
    /// <param name="ct">Cancellation token.</param>
    /// <returns>A task representing the asynchronous operation.</returns>
    Task<CollectionResult<UserTenantModel>> GetUserTenantsAsync(CancellationToken ct = default);

    /// <summary>
    /// Client-management operations; the Obsolete CreateClientAsync above points callers here.
    /// </summary>
    IIdentityProviderClientClientsEndpoint Clients { get; }

    IIdentityProviderClientMessageBrokerEndpoint MessageBroker { get; }

    IIdentityProviderClientUserEndpoint Users { get; }

    /// <summary>
    /// Tenant operations; the Obsolete tenant lookups above point callers here.
    /// </summary>
    IIdentityProviderClientTenantEndpoint Tenants { get; }
}

/// <summary>
/// Management of API clients and their access to the current tenant.
/// </summary>
public interface IIdentityProviderClientClientsEndpoint
{
    Task<ClientModelCreateResult> CreateClientAsync(ClientModelCreate model, CancellationToken ct = default);

    Task<CollectionResult<ClientModelSummary>> GetAllClients(ClientFilter clientFilter, PagingFilter pagingFilter, BaseEntityFilter baseEntityFilter, CancellationToken ct = default);

    Task<bool> GrantTenantAccessToApiClientAsync(string clientId, CancellationToken ct = default);

    Task<bool> RemoveTenantAccessFromApiClientAsync(string clientId, CancellationToken ct = default);

    /// <summary>
    /// acceptNotFound has no default here, unlike GetUserInfoAsync, so every caller must choose
    /// whether an unknown client is allowed.
    /// </summary>
    Task<ClientModel> GetClientAsync(string clientId, bool acceptNotFound, CancellationToken ct = default);

    /// <summary>
    /// The return type is the same as creation's, so the new secret comes back the same way a newly
    /// created client's does.
    /// </summary>
    Task<ClientModelCreateResult> ResetClientSecretAsync(string clientId, ClientModelReset model, CancellationToken ct = default);
}

/// <summary>
/// Management of message broker users, identified by user name.
/// </summary>
public interface IIdentityProviderClientMessageBrokerEndpoint
{
    Task<MessageBrokerManagementUserModel> GetUserByUserName(string userName, bool acceptNotFound = false, CancellationToken ct = default);

    Task<MessageBrokerManagementUserModelCreateResult> CreateUserAsync(string userName, CancellationToken ct = default);

    Task<bool> DeleteUserAsync(string userName, CancellationToken ct = default);

    /// <summary>
    /// With acceptNotFound, an unknown user name gives no result instead of an error, matching
    /// GetUserByUserName.
    /// </summary>
    Task<MessageBrokerManagementUserModelCreateResult> ResetMessageBrokerSecretAsync(string userName, bool acceptNotFound = false, CancellationToken ct = default);
}

/// <summary>
/// Tenant operations use TenantModel2, while the Obsolete members on IIdentityProviderClient return
/// TenantModel.
/// </summary>
public interface IIdentityProviderClientTenantEndpoint
{
    Task<bool> CheckTenantOwnerOrganizationAsync(string code, CancellationToken ct = default);

    Task<TenantModel2> CreateTenantAsync(TenantModelCreate2 model, CancellationToken ct = default);

    Task<bool> DeleteTenantAsync(string tenantId, CancellationToken ct = default);

    Task<bool> ReleaseTenantAsync(string tenantId, CancellationToken ct = default);

    Task<TenantModel2> GetTenantByIdAsync(string tenantId, CancellationToken ct = default);

    /// <summary>
    /// This overload adds not-found handling and an optional entity filter; the two-argument
    /// overload above has neither.
    /// </summary>
    Task<TenantModel2> GetTenantByIdAsync(string tenantId, bool acceptNotFound, BaseEntityFilter baseEntityFilter = null, CancellationToken ct = default);

    Task<CollectionResult<TenantModel2>> GetTenantsAsync(PagingFilter pagingFilter, CancellationToken ct = default);

    Task<CollectionResult<TenantModel2>> GetTenantsAsync(TenantFilter tenantFilter, PagingFilter pagingFilter, CancellationToken ct = default);

    Task<TenantModel2> UpdateTenantAsync(string tenantId, TenantModel2 model, CancellationToken ct = default);

    /// <summary>
    /// Unlike the other members, ct has no default, so callers must always pass a token.
    /// </summary>
    Task<TenantModel2> MaintenanceAsync(string tenantId, CancellationToken ct);
}

/// <summary>
/// User listing and notification operations.
/// </summary>
public interface IIdentityProviderClientUserEndpoint
{
    Task<CollectionResult<IdentityUserModelSummary>> GetUsersAsync(UserFilter userFilter, PagingFilter pagingFilter, CancellationToken ct = default);

    /// <summary>
    /// Returns no payload; only completion or a thrown error tells the caller the outcome.
    /// </summary>
    Task SendWelcomeNotificationAsync(string userId, SendWelcomeNotificationModel model, CancellationToken ct = default);
}
