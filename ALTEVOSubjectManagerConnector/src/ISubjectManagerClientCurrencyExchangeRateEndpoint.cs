/*
 * Declares the exchange rate endpoint reached through the client's CurrencyExchangeRates property,
 * with DataAccessLevel first in every method. It offers lookup by id in two overloads, a paged
 * listing narrowed by a CurrencyExchangeRateFilter, and create, update and delete calls.
 */
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.SubjectManager.Contracts.Filters;
using ALTEVO.SubjectManager.Contracts.Model;

namespace ALTEVO.SubjectManager.Connector;

public interface ISubjectManagerClientCurrencyExchangeRateEndpoint
{
    Task<CurrencyExchangeRateModel> GetByIdAsync(DataAccessLevel accessLevel, string id,
        CancellationToken ct = default);

    Task<CurrencyExchangeRateModel> GetByIdAsync(DataAccessLevel accessLevel, string id, bool acceptNotFound,
        CancellationToken ct = default);
    /// <summary>
    /// Both pagingFilter and filter are required, and the listing yields
    /// CurrencyExchangeRateModelSummary items rather than full models.
    /// </summary>
    Task<CollectionResult<CurrencyExchangeRateModelSummary>> GetCurrencyExchangeRatesAsync(DataAccessLevel accessLevel,
        PagingFilter pagingFilter, CurrencyExchangeRateFilter filter, CancellationToken ct = default);

    Task<CurrencyExchangeRateModel> CreateNewAsync(
        DataAccessLevel accessLevel,
        CurrencyModelCreate model, CancellationToken ct = default);

    Task<CurrencyExchangeRateModel> UpdateAsync(
        DataAccessLevel accessLevel, string id, CurrencyModelUpdate model, CancellationToken ct = default);

    Task<bool> DeleteAsync(DataAccessLevel accessLevel, string id, CancellationToken ct = default);

}
