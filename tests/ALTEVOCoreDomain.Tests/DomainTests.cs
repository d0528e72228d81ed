/*
 * Unit tests for the domain layer: entities built through Order compare by id and record who
 * created or changed them, state marks and organization filters narrow a queryable,
 * CountryDependentIdentifier joins and splits its code, value objects compare by their atomic
 * values, HashHelper hashes text or streams and turns a hash into an ETag, and permission enums
 * combine as flags. The three small classes declared first give the abstract bases something
 * concrete to test.
 */
using System.Security.Claims;
using ALTEVO.Core.Domain;
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.Core.Domain.Contracts.Helpers;
using ALTEVO.Core.Identity.Authorization;
using Xunit;

/// <summary>
/// Concrete entity with an int id; the optional org is passed to the base, and leaving it null
/// gives an entity without an organization, which the organization filter test relies on.
/// </summary>
public class Order : BaseEntityOrganization<int>
{
    public Order() { }
    public Order(int id, ClaimsPrincipal user, string org = null) : base(id, user, org) { }
}

public class Empty : ValueObject
{
    protected override IEnumerable<object> GetAtomicValues() { yield break; }
}

/// <summary>
/// Its atomic values are the tags array in order, so Tags built from a different number of strings
/// differ in component count.
/// </summary>
public class Tags(params string[] tags) : ValueObject
{
    protected override IEnumerable<object> GetAtomicValues() => tags;
}

public class DomainTests
{
    private static readonly ClaimsPrincipal Alice = new(new ClaimsIdentity(new[] { new Claim(ClaimTypes.Name, "alice") }, "test"));
    /// <summary>
    /// This identity carries only a client_id claim and no name, and the stamping test still
    /// expects "svc" as ModifiedBy from it.
    /// </summary>
    private static readonly ClaimsPrincipal Service = new(new ClaimsIdentity(new[] { new Claim("client_id", "svc") }));

    [Fact]
    public void Entities_are_equal_by_id()
    {
        // Equal ids compare equal even though different users created them.
        Assert.Equal(new Order(1, Alice), new Order(1, Service));
        Assert.NotEqual(new Order(1, Alice), new Order(2, Alice));
        // An id of zero is rejected by the base constructor.
        Assert.Throws<ArgumentOutOfRangeException>(() => new Order(0, Alice));
    }

    [Fact]
    public void BaseEntity_stamps_the_user_and_marks_state_once()
    {
        var order = new Order(1, Alice);
        Assert.Equal("alice", order.CreatedBy);
        Assert.True(order.MarkAsDeleted(Service));
        Assert.Equal("svc", order.ModifiedBy);
        // A second delete of the same entity reports false and leaves ModifiedBy at the first
        // caller.
        Assert.False(order.MarkAsDeleted(Alice));
        Assert.Equal("svc", order.ModifiedBy);
        // The default filter excludes deleted entities while Any accepts them.
        Assert.False(order.TryEntityFilter(BaseEntityFilter.Default));
        Assert.True(order.TryEntityFilter(BaseEntityFilter.Any));
    }

    [Fact]
    public void Queries_filter_by_state_and_organization()
    {
        var released = new Order(1, Alice, "A"); released.MarkAsReleased(Alice);
        var deleted = new Order(2, Alice, "B"); deleted.MarkAsReleased(Alice); deleted.MarkAsDeleted(Alice);
        var shared = new Order(3, Alice); shared.MarkAsReleased(Alice);
        var query = new[] { released, deleted, shared }.AsQueryable();

        Assert.Equal(new[] { 1, 3 }, query.ApplyBaseEntityFilter(BaseEntityFilter.Default).Select(o => o.Id));
        // With both Deleted and Undeleted false, no entity passes.
        Assert.Empty(query.ApplyBaseEntityFilter(new BaseEntityFilter { Deleted = false, Undeleted = false }));
        // Order 1 matches organization A and order 3 has no organization, so both pass; order 2 in
        // B is left out.
        Assert.Equal(new[] { 1, 3 }, query.ApplyOrganizationFilter(new[] { "A" }).Select(o => o.Id));
        // With no organizations given, only the entity without one remains.
        Assert.Equal(new[] { 3 }, query.ApplyOrganizationFilter(Array.Empty<string>()).Select(o => o.Id));
        // More than one organization is rejected with NotSupportedException.
        Assert.Throws<NotSupportedException>(() => query.ApplyOrganizationFilter(new[] { "A", "B" }));
    }

    [Fact]
    public void CountryDependentIdentifier_parses_and_validates()
    {
        var id = new CountryDependentIdentifier("1234", "US");
        // Value and country are joined with a pipe; "1234|" lacks a country and fails to parse,
        // and three parts throw.
        Assert.Equal("1234|US", id.Code);
        Assert.Equal(id, new CountryDependentIdentifier("1234|US"));
        Assert.False(CountryDependentIdentifier.TryParseCode("1234|", out _));
        Assert.Throws<FormatException>(() => new CountryDependentIdentifier("1|2|3"));
    }

    [Fact]
    public void An_invalid_code_leaves_the_identifier_as_it_was()
    {
        var id = new CountryDependentIdentifier("1234|US");
        // Assigning a malformed code is ignored instead of throwing, so both Code and
        // IdentifierValue stay as they were.
        id.Code = "broken";
        Assert.Equal("1234|US", id.Code);
        Assert.Equal("1234", id.IdentifierValue);
    }

    [Fact]
    public void A_value_object_without_values_has_a_hash()
    {
        Assert.Equal(new Empty().GetHashCode(), new Empty().GetHashCode());
    }

    [Fact]
    public void Value_objects_with_one_more_component_are_not_equal()
    {
        // Checked both ways, because a longer left side and a longer right side must each be
        // unequal.
        Assert.False(new Tags("a", "b") == new Tags("a"));
        Assert.False(new Tags("a") == new Tags("a", "b"));
        Assert.True(new Tags("a", "b") == new Tags("a", "b"));
    }

    [Fact]
    public void HashHelper_hashes_and_leaves_the_stream_open()
    {
        var stream = new MemoryStream("abc"u8.ToArray());
        var hash = HashHelper.ComputeHash(stream);
        // Expected lowercase hex digest, 64 characters long, of the three bytes.
        Assert.Equal("ba7816bf8f01cfea414140de5dae2223b00361a396177a9cb410ff61f20015ad", hash);
        // For this ASCII text the string overload agrees with the stream overload over its UTF-8
        // bytes.
        Assert.Equal(hash, HashHelper.ComputeHash("abc"));
        // Still readable, so ComputeHash did not dispose the stream.
        Assert.True(stream.CanRead);
        Assert.Equal("\"ab\"", HashHelper.ConvertHashToETag("ab"));
    }

    [Fact]
    public void Permissions_combine_as_flags()
    {
        // Casting Permission to RequiredPermissions lets values from both enums be OR-ed into one
        // flag set.
        var required = RequiredPermissions.Read | (RequiredPermissions)Permission.Update;
        Assert.True(required.HasFlag(RequiredPermissions.Update));
        Assert.False(required.HasFlag(RequiredPermissions.Delete));
        Assert.True(BaseEntityFilter.Any.IsAnything());
        Assert.False(BaseEntityFilter.Default.IsNothing());
    }
}
