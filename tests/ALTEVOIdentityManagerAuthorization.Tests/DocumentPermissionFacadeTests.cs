/*
 * Drives a DocumentPermissionFacadeBase subclass over an in-memory permission repository and one
 * Contract document. Rows keeps the permission rows in a List and serves every repository and
 * scope-selector call from it. ContractPermissions resolves only its own contract's id and counts
 * writes of the protected flag. The tests take permissions through create, read, add, remove and
 * delete. They check that adding a role again replaces its permissions and that an unknown
 * document reads as empty.
 */
using System.Linq.Expressions;
using System.Security.Claims;
using ALTEVO.Core.Identity.Authorization;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Multitenancy.Persistence;
using ALTEVO.Core.Persistence;
using ALTEVO.IdentityManager.Authorization;
using ALTEVO.IdentityManager.Authorization.Repositories;
using ALTEVO.IdentityManager.Primitives.Authorization;
using Xunit;

namespace ALTEVOIdentityManagerAuthorization.Tests;

/// <summary>006's document-permission facade as a service builds it: over a permission repository and its protected documents.</summary>
public class DocumentPermissionFacadeTests
{
    /// <summary>
    /// Document type with a Protected flag. MarkAsProtected and MarkAsUnprotected return true only
    /// when the flag actually changes, for example false to true on the first protect and false on
    /// a second one.
    /// </summary>
    public class Contract : IProtectedEntity
    {
        public string ApplicationCode { get; set; } = "FENIX";
        public string DocumentId { get; set; }
        public bool Protected { get; set; }
        public IList<DocumentPermission> Permissions { get; } = new List<DocumentPermission>();
        public bool MarkAsProtected(ClaimsPrincipal user, IList<DocumentPermission> permissions = null) { bool changed = !Protected; Protected = true; return changed; }
        public bool MarkAsUnprotected(ClaimsPrincipal user) { bool changed = Protected; Protected = false; return changed; }
    }

    /// <summary>The permission rows in a list (the service keeps them in its database).</summary>
    private sealed class Rows : IDocumentPermissionRepository<Contract>, IDbScopeSelector<IDocumentPermissionRepository<Contract>>
    {
        /// <summary>
        /// The list is public so tests can inspect the rows directly after each facade call.
        /// </summary>
        public readonly List<DocumentPermission> List = new();
        public IQueryable<DocumentPermission> Get(Expression<Func<DocumentPermission, bool>> e) => List.AsQueryable().Where(e);
        public IQueryable<DocumentPermission> GetAll() => List.AsQueryable();
        public DocumentPermission Single(Expression<Func<DocumentPermission, bool>> e) => List.AsQueryable().Single(e);
        public DocumentPermission SingleOrDefault(Expression<Func<DocumentPermission, bool>> e) => List.AsQueryable().SingleOrDefault(e);
        public bool CollectionExists() => true;
        public bool CheckRecordExists(Expression<Func<DocumentPermission, bool>> e) => List.AsQueryable().Any(e);
        /// <summary>
        /// The expression is compiled and run against the list. The result is true only when at
        /// least one row was removed.
        /// </summary>
        public bool Delete(Expression<Func<DocumentPermission, bool>> e) => List.RemoveAll(e.Compile().Invoke) > 0;
        public Task<bool> DeleteAsync(Expression<Func<DocumentPermission, bool>> e, CancellationToken ct = default) => Task.FromResult(Delete(e));
        public DocumentPermission Add(DocumentPermission item) { List.Add(item); return item; }
        public Task<DocumentPermission> AddAsync(DocumentPermission item, CancellationToken ct = default) => Task.FromResult(Add(item));
        /// <summary>
        /// Update and UpdateAsync leave List untouched and hand back the given item.
        /// </summary>
        public DocumentPermission Update(Expression<Func<DocumentPermission, bool>> e, DocumentPermission item) => item;
        public Task<DocumentPermission> UpdateAsync(Expression<Func<DocumentPermission, bool>> e, DocumentPermission item, CancellationToken ct = default) => Task.FromResult(item);
        public void AddMany(IEnumerable<DocumentPermission> items) => List.AddRange(items);
        public IUnitOfWork UnitOfWork => null;
        /// <summary>
        /// Both GetRepository overloads return this same instance, so every access level and
        /// database scope sees one list.
        /// </summary>
        public IDocumentPermissionRepository<Contract> GetRepository(bool useMasterDbScope) => this;
        public IDocumentPermissionRepository<Contract> GetRepository(DataAccessLevel accessLevel, bool usePublicDbContextForAuto = false) => this;
    }

    /// <summary>
    /// Facade under test. It is given the rows and the single contract it knows about, and the
    /// override below captures that contract.
    /// </summary>
    private sealed class ContractPermissions(Rows rows, Contract contract) : DocumentPermissionFacadeBase<Contract>(rows)
    {
        public int FlagUpdates;
        /// <summary>
        /// Any id other than the contract's DocumentId yields a null instance, which is how the
        /// missing-document case arises.
        /// </summary>
        protected override (IProtectedEntity, string) CheckIfDocumentExistsAndGetInstance(string applicationCode, DataAccessLevel accessLevel, string documentId)
            => documentId == contract.DocumentId ? (contract, documentId) : (null, documentId);
        /// <summary>
        /// Counts calls instead of persisting anything, so the tests can check how often the
        /// protected flag was written.
        /// </summary>
        protected override Task UpdateProtectedFlagOnDocumentAsync(DataAccessLevel accessLevel, (IProtectedEntity Instance, string Id) entity, CancellationToken ct) { FlagUpdates++; return Task.CompletedTask; }
        /// <summary>
        /// Permission checks pass only while the contract is unprotected.
        /// </summary>
        public override Task<bool> CheckDocumentPermissionAsync(ClaimsPrincipal user, string applicationCode, DataAccessLevel accessLevel, string documentId, Permission permission, CancellationToken ct = default)
            => Task.FromResult(!contract.Protected);
    }

    private static readonly ClaimsPrincipal User = new(new ClaimsIdentity(new[] { new Claim("sub", "u-1"), new Claim("name", "alice") }, "test"));

    [Fact]
    public async Task Permissions_are_set_read_added_removed_and_deleted_with_the_protected_flag()
    {
        var rows = new Rows();
        var contract = new Contract { DocumentId = "c-1" };
        var facade = new ContractPermissions(rows, contract);
        // One role, accountant, is given Read and Update. Creating this set is expected to mark
        // the document protected.
        var set = new DocumentPermissionModelSet { RoleCodesWithPermissions = { ["accountant"] = new List<Permission> { Permission.Read, Permission.Update } } };

        Assert.True(await facade.CreateDocumentPermissionsAsync(User, "FENIX", DataAccessLevel.Default, "c-1", set));
        Assert.True(contract.Protected);
        var read = Assert.Single((await facade.GetDocumentPermissionsAsync(User, "FENIX", DataAccessLevel.Default, "c-1")).Items);
        Assert.Equal(new[] { Permission.Read, Permission.Update }, read.Permissions);

        // Adding auditor makes a second row, so the list then holds two.
        await facade.AddDocumentPermissionAsync(User, "FENIX", DataAccessLevel.Default, "c-1", new DocumentPermissionModelAdd { RoleCode = "auditor", Permissions = { Permission.Read } });
        Assert.Equal(2, rows.List.Count);
        await facade.RemoveDocumentPermissionAsync(User, "FENIX", DataAccessLevel.Default, "c-1", new DocumentPermissionModelRemove { RoleCode = "auditor" });
        // Removing auditor leaves accountant's row, so the document stays protected.
        Assert.True(contract.Protected);

        await facade.DeleteDocumentPermissionsAsync(User, "FENIX", DataAccessLevel.Default, "c-1");
        Assert.Empty(rows.List);
        Assert.False(contract.Protected);
        // Two flag writes are expected over the five calls. Protected itself changed twice, on
        // create and on delete.
        Assert.Equal(2, facade.FlagUpdates);
    }

    [Fact]
    public async Task Adding_a_role_again_replaces_its_permissions()
    {
        var rows = new Rows();
        var facade = new ContractPermissions(rows, new Contract { DocumentId = "c-2" });
        await facade.AddDocumentPermissionAsync(User, "FENIX", DataAccessLevel.Default, "c-2", new DocumentPermissionModelAdd { RoleCode = "auditor", Permissions = { Permission.Read } });
        await facade.AddDocumentPermissionAsync(User, "FENIX", DataAccessLevel.Default, "c-2", new DocumentPermissionModelAdd { RoleCode = "auditor", Permissions = { Permission.Delete } });
        // The second add for the same role leaves one row that holds only Delete, not Read plus
        // Delete.
        Assert.Equal(new[] { Permission.Delete }, Assert.Single(rows.List).Permissions);
    }

    [Fact]
    public async Task Role_codes_match_in_any_case_and_a_missing_document_reads_as_empty()
    {
        var rows = new Rows();
        var facade = new ContractPermissions(rows, new Contract { DocumentId = "c-3" });
        await facade.AddDocumentPermissionAsync(User, "FENIX", DataAccessLevel.Default, "c-3", new DocumentPermissionModelAdd { RoleCode = "Auditor", Permissions = { Permission.Read } });
        await facade.AddDocumentPermissionAsync(User, "FENIX", DataAccessLevel.Default, "c-3", new DocumentPermissionModelAdd { RoleCode = "Auditor", Permissions = { Permission.Delete } });
        Assert.Equal(new[] { Permission.Delete }, Assert.Single(rows.List).Permissions);

        // Remove returns true when a row was deleted, and the list is left empty.
        Assert.True(await facade.RemoveDocumentPermissionAsync(User, "FENIX", DataAccessLevel.Default, "c-3", new DocumentPermissionModelRemove { RoleCode = "Auditor" }));
        Assert.Empty(rows.List);

        // The id missing is not the contract's, so the facade gets a null instance and returns an
        // empty Items list rather than throwing.
        Assert.Empty((await facade.GetDocumentPermissionsAsync(User, "FENIX", DataAccessLevel.Default, "missing")).Items);
    }
}
