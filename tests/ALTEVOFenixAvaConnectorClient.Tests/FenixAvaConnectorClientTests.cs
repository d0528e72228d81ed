/*
 * Runs FenixAvaConnectorClient against a server that is started before each test and disposed
 * after it. The tests cover publish, read, list and delete of organizations, documents, files,
 * legal form types and dispatches. Records are addressed by a numeric id together with the company
 * number FenixIco. A delete returns true when something was removed and false on a repeated or
 * unknown delete. Lookups given acceptNotFound: true return null for unknown keys. One test seeds
 * a legal form type with a plain HttpClient POST before it deletes through the client.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.ApiConnector.TokenProviders;
using ALTEVO.Core.Identity.Options;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.FenixAvaConnector.Client;
using ALTEVO.FenixAvaConnector.Client.Options;
using ALTEVO.FenixAvaConnector.Contracts.FenixModels;
using AltevoServices;
using Microsoft.Extensions.Logging.Abstractions;
using Microsoft.Extensions.Options;
using Xunit;

namespace ALTEVOFenixAvaConnectorClient.Tests;

/// <summary>The 076 client's jobs against the services stand-in (records named by their Fenix numbers).</summary>
public class FenixAvaConnectorClientTests : IAsyncLifetime
{
    /// <summary>
    /// This company number is shared by every test. A second number, 87654321, is used once to show
    /// that document listings are filtered by company.
    /// </summary>
    private const decimal FenixIco = 12345678m;
    private AltevoServer server;
    private FenixAvaConnectorClient client;

    public async Task InitializeAsync()
    {
        server = await AltevoServer.StartAsync();
        var sso = Options.Create(new SsoAuthOptions { Authority = server.BaseUrl, ClientId = "fenix-connector", ClientSecret = "test-secret" });
        client = new FenixAvaConnectorClient(new FenixAvaConnectorClientOptions { BaseUrl = server.BaseUrl },
            NullLogger<IFenixAvaConnectorClient>.Instance, new ClientTokenProvider(sso, null), Array.Empty<IRequestHeaderProvider>());
    }

    public async Task DisposeAsync() => await server.DisposeAsync();

    [Fact]
    public async Task Organization_is_published_and_deleted()
    {
        Assert.NotNull(await client.PublishOrganizationDataAsync(7));
        Assert.True(await client.DeleteOrganizationAsync(7, FenixIco));
        // The second delete of the same organization finds nothing, so it returns false rather
        // than throwing.
        Assert.False(await client.DeleteOrganizationAsync(7, FenixIco));
    }

    [Fact]
    public async Task Document_is_published_and_deleted()
    {
        Assert.NotNull(await client.PublishDocumentDataAsync(11, new FenixDocumentPublishRequestModel { FenixIco = FenixIco, withReferenceNumber = true }));
        Assert.True(await client.DeleteDocumentAsync(11, FenixIco));
        // Id 12 was never published, so the delete reports false even though document 11 exists
        // for the same company.
        Assert.False(await client.DeleteDocumentAsync(12, FenixIco));
    }

    [Fact]
    public async Task Published_document_is_read_by_its_record_id_and_listed_by_the_company()
    {
        var published = await client.PublishDocumentDataAsync(11, new FenixDocumentPublishRequestModel { FenixIco = FenixIco });
        // Reads the document back by the RecordId inside the Id that the publish returned, then
        // compares that id with the one read.
        Assert.Equal(published.Id.RecordId, (await client.GetDocumentByIdAsync(published.Id.RecordId, null, FenixIco)).Id.RecordId);
        Assert.Single(await client.GetDocumentsAsync(FenixIco, new PagingFilter()));
        // Another company number sees none of this company's documents, so its listing is empty
        // while the first one holds the single published document.
        Assert.Empty(await client.GetDocumentsAsync(87654321m, new PagingFilter()));
    }

    [Fact]
    public async Task Unknown_document_is_null_when_not_found_is_accepted()
    {
        Assert.Null(await client.GetDocumentByIdAsync(Guid.NewGuid(), null, FenixIco, acceptNotFound: true));
    }

    [Fact]
    public async Task Published_file_is_read_by_its_external_id_and_an_unknown_one_is_null()
    {
        var published = await client.PublishEssFileDataAsync(5, new FenixSouborPublishRequestModel { FenixIco = FenixIco });
        // The file published under id 5 is found by the external id "5", which is the same id in
        // string form. The unknown id "nope" then yields null because acceptNotFound is true.
        Assert.Equal(published.Id.RecordId, (await client.GetFileByExternalIdAsync("5", FenixIco)).Id.RecordId);
        Assert.Null(await client.GetFileByExternalIdAsync("nope", FenixIco, acceptNotFound: true));
    }

    [Fact]
    public async Task Unknown_legal_form_type_is_null_when_not_found_is_accepted()
    {
        Assert.Null(await client.GetLegalFormTypeByCodeAsync("nope", FenixIco, acceptNotFound: true));
    }

    [Fact]
    public async Task Legal_form_types_of_a_company_are_deleted_by_one_request()
    {
        using var http = new HttpClient { BaseAddress = new Uri(server.BaseUrl) };
        // The seed request goes around the client and its token provider, so it carries its own
        // Bearer header.
        http.DefaultRequestHeaders.Authorization = new("Bearer", "seed");
        (await http.PostAsync($"api/v1/LegalFormTypes?fenixIco={FenixIco}", new StringContent("{\"code\":\"SRO\"}", null, "application/json"))).EnsureSuccessStatusCode();
        // One call given only FenixIco removes the legal form types of the whole company,
        // including the SRO type seeded above.
        Assert.True(await client.DeleteLegalFormTypesAsync(FenixIco));
    }

    [Fact]
    public async Task Dispatch_is_created_for_a_published_document_and_published()
    {
        var document = await client.PublishDocumentDataAsync(11, new FenixDocumentPublishRequestModel { FenixIco = FenixIco });
        // CreateDispatchAsync takes the published document's RecordId in string form, so the
        // document has to be published first.
        Assert.True(await client.CreateDispatchAsync(document.Id.RecordId.ToString(), new FenixDispatchCreateRequestModel { FenixIco = FenixIco, IdEssZasilka = 4 }));
        // Publishing the dispatch is keyed by the company number and the document id 11 that was
        // published above, not by the RecordId.
        Assert.True(await client.PublishDispatchAsync(FenixIco, 11));
    }
}
