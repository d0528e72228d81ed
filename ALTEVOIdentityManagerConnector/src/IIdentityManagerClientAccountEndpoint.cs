using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.IdentityManager.Contracts;

namespace ALTEVO.IdentityManager.Connector;

/// <summary>
/// Describes IdentityManager endpoints that can be consumed by other services.
/// </summary>
public interface IIdentityManagerClientAccountEndpoint
{
    /// <summary>
    /// Gets account by user id.
    /// </summary>
    /// <param name="accountId">Identifier of account.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>AccountModel, if user id exists. ApiException is thrown when not exists.</returns>
    Task<AccountModel> GetAccountByIdAsync(string accountId, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Gets accounts by search request.
    /// </summary>
    /// <param name="pagingFilter">Search request parameters.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>Search result collection.</returns>
    Task<CollectionResult<AccountModel>> GetAccountsAsync(PagingFilter pagingFilter, CancellationToken ct);

    /// <summary>
    /// Tries to find account by user id.
    /// </summary>
    /// <param name="accountId">Identifier of account.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>AccountModel, if user id exists. Null is returned when not exists.</returns>
    Task<AccountModel> FindAccountByIdAsync(string accountId, CancellationToken ct = new CancellationToken());
}
