/*
 * Declares the currency endpoint reached through the client's Currencies property. DataAccessLevel
 * is the first parameter of every method here, whereas the client's own members place it near the
 * end. A currency can be looked up by string id, string code or int number, each through a pair of
 * overloads in which one adds a required acceptNotFound flag. Paged listing, export, create,
 * update and delete calls complete the endpoint.
 */
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.SubjectManager.Contracts.Model;

namespace ALTEVO.SubjectManager.Connector;

public interface ISubjectManagerClientCurrencyEndpoint
{
    Task<CurrencyModel> GetByIdAsync(DataAccessLevel accessLevel, string id,
        CancellationToken ct = default);

    Task<CurrencyModel> GetByIdAsync(DataAccessLevel accessLevel, string id, bool acceptNotFound,
        CancellationToken ct = default);

    Task<CurrencyModel> GetByCodeAsync(DataAccessLevel accessLevel, string code,
        CancellationToken ct = default);

    Task<CurrencyModel> GetByCodeAsync(DataAccessLevel accessLevel, string code, bool acceptNotFound,
        CancellationToken ct = default);

    Task<CurrencyModel> GetByNumberAsync(DataAccessLevel accessLevel, int number,
        CancellationToken ct = default);

    Task<CurrencyModel> GetByNumberAsync(DataAccessLevel accessLevel, int number, bool acceptNotFound,
        CancellationToken ct = default);

    Task<CollectionResult<CurrencyModelSummary>> GetCurrenciesAsync(DataAccessLevel accessLevel,
        PagingFilter pagingFilter, CancellationToken ct = default);

    /// <summary>
    /// Takes the same inputs as GetCurrenciesAsync but yields full CurrencyModel items instead of
    /// CurrencyModelSummary.
    /// </summary>
    Task<CollectionResult<CurrencyModel>> ExportCurrenciesAsync(DataAccessLevel accessLevel,
        PagingFilter pagingFilter, CancellationToken ct = default);

    Task<CurrencyModel> CreateNewAsync(
        DataAccessLevel accessLevel,
        CurrencyModelCreate model, CancellationToken ct = default);

    Task<CurrencyModel> UpdateAsync(
        DataAccessLevel accessLevel, string id, CurrencyModelUpdate model, CancellationToken ct = default);

    Task<bool> DeleteAsync(DataAccessLevel accessLevel, string id, CancellationToken ct = default);
}
