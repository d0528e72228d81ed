/*
 * Declares the contact group endpoint: lookups by id or by code, a paged listing, and a sync call.
 * Each lookup comes as a pair of overloads in which one adds a required acceptNotFound flag, so a
 * third bool argument picks that overload.
 */
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.SubjectManager.Contracts.Model;

namespace ALTEVO.SubjectManager.Connector;

public interface ISubjectManagerClientContactGroupEndpoint
{
    Task<ContactGroupModel> GetContactGroupByIdAsync(string id, DataAccessLevel accessLevel, CancellationToken ct = default);

    Task<ContactGroupModel> GetContactGroupByIdAsync(string id, DataAccessLevel accessLevel,
      bool acceptNotFound, CancellationToken ct = default);

    Task<ContactGroupModel> GetContactGroupByCodeAsync(string code, DataAccessLevel accessLevel,
      CancellationToken ct = default);

    Task<ContactGroupModel> GetContactGroupByCodeAsync(string code, DataAccessLevel accessLevel,
      bool acceptNotFound, CancellationToken ct = default);

    Task<CollectionResult<ContactGroupListModel>> GetContactGroupsAsync(PagingFilter pagingFilter, DataAccessLevel accessLevel,
      CancellationToken ct = default);

    /// <summary>
    /// Takes only a cancellation token, with no access level, paging or filter, so callers cannot
    /// narrow the sync through arguments. It returns a bool.
    /// </summary>
    Task<bool> SyncContactGroupsAsync(CancellationToken ct = default);
}
