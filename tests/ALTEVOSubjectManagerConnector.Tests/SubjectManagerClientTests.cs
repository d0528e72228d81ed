/*
 * Drives the subject manager client through organizations, persons, contacts, currencies, exchange
 * rates and organization relationships against a local test server, with one fresh server per test
 * through xUnit's IAsyncLifetime. The client signs in with ClientTokenProvider using SSO options
 * aimed at that server. Most tests create a record, read it back by id or another key, then delete
 * it and check that a read with acceptNotFound: true gives null. Every call here that takes a
 * DataAccessLevel gets Default, and list calls take a PagingFilter, often with an entity filter as
 * well.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.ApiConnector.TokenProviders;
using ALTEVO.Core.Identity.Options;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.SubjectManager.Connector;
using ALTEVO.SubjectManager.Connector.Options;
using ALTEVO.SubjectManager.Contracts.Filters;
using ALTEVO.SubjectManager.Contracts.Model;
using AltevoServices;
using Microsoft.Extensions.Logging.Abstractions;
using Microsoft.Extensions.Options;
using Xunit;

namespace ALTEVOSubjectManagerConnector.Tests;

/// <summary>The 053 client's jobs against the services stand-in.</summary>
public class SubjectManagerClientTests : IAsyncLifetime
{
    private AltevoServer server;
    private SubjectManagerClient client;

    public async Task InitializeAsync()
    {
        server = await AltevoServer.StartAsync();
        var sso = Options.Create(new SsoAuthOptions { Authority = server.BaseUrl, ClientId = "test-client", ClientSecret = "test-secret" });
        // ClientTokenProvider gets SSO options whose Authority is the test server, so token
        // requests stay on that server too.
        client = new SubjectManagerClient(new SubjectManagerClientOptions { BaseUrl = server.BaseUrl },
            NullLogger.Instance, new ClientTokenProvider(sso, null), Array.Empty<IRequestHeaderProvider>(), null);
    }

    public async Task DisposeAsync() => await server.DisposeAsync();

    [Fact]
    public async Task Organization_is_created_read_updated_and_deleted()
    {
        var org = await client.CreateOrganizationAsync(new OrganizationModelCreate { Name = "Alfa", TaxId = "12345678" });
        // This read gives its optional arguments in full; the read after deletion below names only
        // acceptNotFound and leaves the rest at their defaults.
        Assert.Equal("Alfa", (await client.GetOrganizationByIdAsync(org.Id, false, DataAccessLevel.Default, false)).Name);
        // The update returns the stored model, so the new name is checked on its result without
        // another read.
        var updated = await client.UpdateOrganizationAsync(org.Id, new OrganizationModelUpdate { Name = "Alfa a.s." });
        Assert.Equal("Alfa a.s.", updated.Name);
        Assert.True(await client.DeleteOrganizationByIdAsync(org.Id));
        // After deletion, acceptNotFound: true turns the missing organization into null.
        Assert.Null(await client.GetOrganizationByIdAsync(org.Id, acceptNotFound: true));
    }

    [Fact]
    public async Task Organization_is_found_by_its_combined_identification_code()
    {
        // The identification is stored as separate Number and CountryCode, yet the lookup takes
        // them joined by a bar: 12345678 and CZ give 12345678|CZ, which must find the same
        // organization id.
        var org = await client.CreateOrganizationAsync(new OrganizationModelCreate { Name = "Alfa", OrganizationIdentification = new OrganizationIdentificationModel { Number = "12345678", CountryCode = "CZ" } });
        Assert.Equal(org.Id, (await client.GetOrganizationByIdentificationAsync("12345678|CZ", false, DataAccessLevel.Default, CancellationToken.None)).Id);
    }

    [Fact]
    public async Task Countries_are_listed_and_exported()
    {
        // Nothing in this test creates a country, so both the localized list for cs-CZ and the
        // export return empty Items.
        Assert.Empty((await client.GetCountriesAsync(new PagingFilter(), false, "cs-CZ")).Items);
        Assert.Empty((await client.ExportCountriesAsync(new PagingFilter(), false)).Items);
    }

    [Fact]
    public async Task Persons_are_created_and_found_by_filter()
    {
        var person = await client.CreatePersonAsync(new PersonModelCreate { Code = "P-1", Name = new PersonNameModel { FirstName = "Jana", Surname = "Nová" }, Email = "jana@example.test" });
        Assert.Equal("jana@example.test", (await client.GetPersonByIdAsync(person.Id)).Email);
        // Filtering by the person's e-mail with Limit 10 must find exactly the created person, and
        // another address must find nobody.
        var found = await client.GetPersonsAsync(new PersonFilter { Email = "jana@example.test", Limit = 10 });
        Assert.Equal(person.Id, Assert.Single(found.Items).Id);
        Assert.Empty((await client.GetPersonsAsync(new PersonFilter { Email = "petr@example.test" })).Items);
    }

    [Fact]
    public async Task Contacts_of_an_organization_are_created_listed_and_deleted()
    {
        // The organization id org-7 is not created first; the contact is created, listed and
        // deleted under that id alone.
        var contact = await client.Contacts.CreateContactOrganizationAsync("org-7", new ContactModelCreate { Value = "+420 123 456 789", ValidFrom = DateTime.Today }, DataAccessLevel.Default);
        var list = await client.Contacts.GetContactsOrganizationAsync("org-7", null, new PagingFilter(), DataAccessLevel.Default);
        // The listing must hold exactly the contact just created, with its phone value unchanged.
        Assert.Equal("+420 123 456 789", Assert.Single(list.Items).Value);
        Assert.True(await client.Contacts.DeleteContactOrganizationAsync("org-7", contact.Id, DataAccessLevel.Default));
    }

    [Fact]
    public async Task Currency_is_created_and_read_by_code_and_number()
    {
        // The currency is created with an alphabetic code and a number, 203 here, and must be
        // found by either key under the same id.
        var czk = await client.Currencies.CreateNewAsync(DataAccessLevel.Default, new CurrencyModelCreate { Code = "CZK", Number = 203 });
        Assert.Equal(czk.Id, (await client.Currencies.GetByCodeAsync(DataAccessLevel.Default, "CZK")).Id);
        Assert.Equal("CZK", (await client.Currencies.GetByNumberAsync(DataAccessLevel.Default, 203)).Code);
        // Deletion reports true for the currency that existed.
        Assert.True(await client.Currencies.DeleteAsync(DataAccessLevel.Default, czk.Id));
    }

    [Fact]
    public async Task Unknown_currency_is_null_when_not_found_is_accepted()
    {
        // Neither key was ever created, so with acceptNotFound: true both lookups return null.
        Assert.Null(await client.Currencies.GetByCodeAsync(DataAccessLevel.Default, "XXX", acceptNotFound: true));
        Assert.Null(await client.Currencies.GetByNumberAsync(DataAccessLevel.Default, 999, acceptNotFound: true));
    }

    [Fact]
    public async Task Exchange_rate_is_created_updated_and_deleted()
    {
        // CurrencyExchangeRates takes the same CurrencyModelCreate and CurrencyModelUpdate types
        // as Currencies; the test checks only that the id survives the update and that deletion
        // reports true.
        var rate = await client.CurrencyExchangeRates.CreateNewAsync(DataAccessLevel.Default, new CurrencyModelCreate { Code = "EUR", Number = 978 });
        // The localized name is built from one (culture, text) tuple.
        var updated = await client.CurrencyExchangeRates.UpdateAsync(DataAccessLevel.Default, rate.Id, new CurrencyModelUpdate { Name = new ALTEVO.Core.Localization.LocalizedValue<string>(("en-US", "Euro")) });
        Assert.Equal(rate.Id, updated.Id);
        Assert.True(await client.CurrencyExchangeRates.DeleteAsync(DataAccessLevel.Default, rate.Id));
    }

    [Fact]
    public async Task Relationship_types_are_listed_by_the_filter()
    {
        // Two types are created so that the Code filter has one to leave out; the page must hold
        // only Partner.
        await client.OrganizationRelationshipTypes.CreateNewAsync(DataAccessLevel.Default, new OrganizationRelationshipTypeModelCreate { Code = "Supplier" });
        await client.OrganizationRelationshipTypes.CreateNewAsync(DataAccessLevel.Default, new OrganizationRelationshipTypeModelCreate { Code = "Partner" });
        var page = await client.OrganizationRelationshipTypes.GetTypesAsync(DataAccessLevel.Default, new PagingFilter(), new OrganizationRelationshipTypeFilter { Code = "Partner" });
        Assert.Equal("Partner", Assert.Single(page.Items).Code);
    }

    [Fact]
    public async Task Reused_list_filters_keep_their_dates()
    {
        // Each filter gets this UTC date and is checked after its call, so the client must leave
        // the caller's filter value as it was. DateTime equality compares ticks only, so a change
        // of Kind alone would still pass, but any shift of the time would fail.
        var from = new DateTime(2024, 1, 1, 0, 0, 0, DateTimeKind.Utc);
        var suppliers = new OrganizationRelationshipSupplierFilter { ModifiedFrom = from };
        await client.OrganizationRelationships.GetSupplierRelationshipsAsync(new PagingFilter(), null, suppliers);
        Assert.Equal(from, suppliers.ModifiedFrom);
        var federations = new OrganizationRelationshipFederationFilter { ModifiedFrom = from };
        await client.OrganizationRelationships.GetFederationRelationshipsAsync(new PagingFilter(), null, federations);
        Assert.Equal(from, federations.ModifiedFrom);
        var partners = new OrganizationRelationshipSolutionPartnerFilter { ModifiedFrom = from };
        await client.OrganizationRelationships.GetSolutionPartnerRelationshipsAsync(new PagingFilter(), null, partners);
        Assert.Equal(from, partners.ModifiedFrom);
        // The exchange-rate filter holds its date in UpToLatestDate and is checked the same way.
        var rates = new CurrencyExchangeRateFilter { UpToLatestDate = from };
        await client.CurrencyExchangeRates.GetCurrencyExchangeRatesAsync(DataAccessLevel.Default, new PagingFilter(), rates);
        Assert.Equal(from, rates.UpToLatestDate);
    }

    [Fact]
    public async Task Relationship_data_is_created_and_read_under_an_id_with_a_slash()
    {
        // Both calls use the relationship id rel/1, which holds a slash; the read must find the
        // record that the create returned, under that id and data.Id.
        var data = await client.OrganizationRelationships.CreateOrganizationRelationshipDataAsync<OrganizationRelationshipSupplierDataModelCreate, OrganizationRelationshipSupplierDataModel>(DataAccessLevel.Default, "rel/1", new OrganizationRelationshipSupplierDataModelCreate { ApplicationCode = "FENIX" });
        Assert.NotNull(await client.OrganizationRelationships.GetOrganizationRelationshipDataAsync<OrganizationRelationshipSupplierDataModel>(DataAccessLevel.Default, "rel/1", data.Id, true));
    }

    [Fact]
    public async Task Organization_relationship_is_created_read_and_deleted()
    {
        // The parent and child organization ids are plain strings that are not created first. The
        // read by id must return the RelationTypeCode given at creation, and deletion reports
        // true.
        var rel = await client.OrganizationRelationships.CreateOrganizationRelationshipAsync(DataAccessLevel.Default, new OrganizationRelationshipModelCreate { ParentOrganizationId = "org-1", ChildOrganizationId = "org-2", RelationTypeCode = "Supplier", ValidFrom = DateTime.Today });
        Assert.Equal("Supplier", (await client.OrganizationRelationships.GetOrganizationRelationshipByIdAsync(DataAccessLevel.Default, rel.Id, false)).RelationTypeCode);
        Assert.True(await client.OrganizationRelationships.DeleteOrganizationRelationshipAsync(DataAccessLevel.Default, rel.Id));
    }
}
