/*
 * Declares the contact endpoint reached through the client's Contacts property. It offers lookup
 * by id, a paged listing of one organization's contacts, and create, update and delete calls
 * scoped to an organization id. Every method requires an explicit DataAccessLevel and returns a
 * non-nullable ContactModel2, a collection of them, or a bool.
 */
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.SubjectManager.Contracts.Model;

namespace ALTEVO.SubjectManager.Connector;

public interface ISubjectManagerClientContactEndpoint
{
    /// <summary>
    /// A two-argument call (id, level) binds here, and adding a bool third argument selects the
    /// acceptNotFound overload.
    /// </summary>
    Task<ContactModel2> GetContactByIdAsync(string id, DataAccessLevel accessLevel, CancellationToken ct = default);

    Task<ContactModel2> GetContactByIdAsync(string id, DataAccessLevel accessLevel, bool acceptNotFound,
        CancellationToken ct = default);

    Task<CollectionResult<ContactModel2>> GetContactsOrganizationAsync(string organizationId, string applicationCode,
        PagingFilter pagingFilter, DataAccessLevel accessLevel,
        CancellationToken ct = default);

    Task<ContactModel2> CreateContactOrganizationAsync(string organizationId, ContactModelCreate model,
        DataAccessLevel accessLevel, CancellationToken ct = default);

    Task<ContactModel2> UpdateContactOrganizationAsync(string organizationId, string contactId,
        ContactModelUpdate model,
        DataAccessLevel accessLevel, CancellationToken ct = default);

    Task<bool> DeleteContactOrganizationAsync(string organizationId, string id, DataAccessLevel accessLevel,
        CancellationToken ct = default);
}
