/*
 * Declares the data-transformation calls that DataServiceClient implements: listing a source's
 * definitions page by page, creating one, and updating one by id. Every call takes an optional
 * cancellation token.
 */
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.DataService.Contracts;

namespace ALTEVO.DataService.Connector;

/// <summary>The data service's data-transformation definitions of a source.</summary>
public interface IDataServiceClient
{
    Task<IList<DataTransformationDefinition>> GetDataTransformationsAsync(PagingFilter pagingFilter, string sourceId, CancellationToken ct = default);
    Task<DataTransformationDefinition> CreateDataTransformationAsync(DataTransformationDefinitionCreate definition, CancellationToken ct = default);
    Task<DataTransformationDefinition> UpdateDataTransformationAsync(Guid id, DataTransformationDefinitionUpdate definition, CancellationToken ct = default);
}
