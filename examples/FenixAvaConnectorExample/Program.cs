// Example of the Fenix side of the Fenix-Ava connector client (076 with 002's models): it signs in
// at the token endpoint, publishes an organization, a payer, a document and a file of the Fenix
// database by their record numbers, reads them back by their Ava record or external ids, queues a
// dispatch of the document, and deletes them again. Base URL of the services: first argument, else the stand-in (stubs/AltevoServices)
// is started here on 127.0.0.1.
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.ApiConnector.TokenProviders;
using ALTEVO.Core.Identity.Options;
using ALTEVO.FenixAvaConnector.Client;
using ALTEVO.FenixAvaConnector.Client.Options;
using ALTEVO.FenixAvaConnector.Contracts.FenixModels;
using AltevoServices;
using Microsoft.Extensions.Logging.Abstractions;
using Microsoft.Extensions.Options;

const decimal fenixIco = 12345678m;
await using var standIn = args.Length == 0 ? await AltevoServer.StartAsync() : null;
string baseUrl = args.Length > 0 ? args[0] : standIn.BaseUrl;
var sso = Options.Create(new SsoAuthOptions { Authority = baseUrl, ClientId = "fenix-connector", ClientSecret = "example-secret" });
var client = new FenixAvaConnectorClient(new FenixAvaConnectorClientOptions { BaseUrl = baseUrl }, NullLogger<IFenixAvaConnectorClient>.Instance,
    new ClientTokenProvider(sso, null), Array.Empty<IRequestHeaderProvider>());

Console.WriteLine($"organization 7 published: {await client.PublishOrganizationDataAsync(7) != null}");
Console.WriteLine($"payer 3 published: {await client.PublishOrganizationPayerDataAsync(3) != null}");
var document = await client.PublishDocumentDataAsync(11, new FenixDocumentPublishRequestModel { FenixIco = fenixIco, withReferenceNumber = true });
Console.WriteLine($"document 11 published as record {document.Id.RecordId}, read back by it: {(await client.GetDocumentByIdAsync(document.Id.RecordId, null, fenixIco))?.Id.RecordId}");
Console.WriteLine($"dispatch of document 11 created: {await client.CreateDispatchAsync(document.Id.RecordId.ToString(), new FenixDispatchCreateRequestModel { FenixIco = fenixIco })}");
var file = await client.PublishEssFileDataAsync(5, new FenixSouborPublishRequestModel { FenixIco = fenixIco });
Console.WriteLine($"file 5 published as record {file.Id.RecordId}, by external id 5: {(await client.GetFileByExternalIdAsync("5", fenixIco))?.Id.RecordId}, by external id nope: {(await client.GetFileByExternalIdAsync("nope", fenixIco, acceptNotFound: true))?.Id.RecordId.ToString() ?? "null"}");
Console.WriteLine($"document 11 deleted: {await client.DeleteDocumentAsync(11, fenixIco)}");
Console.WriteLine($"payer 3 deleted: {await client.DeleteOrganizationPayerAsync(3, fenixIco)}");
Console.WriteLine($"organization 7 deleted: {await client.DeleteOrganizationAsync(7, fenixIco)}");
Console.WriteLine($"organization 7 deleted again: {await client.DeleteOrganizationAsync(7, fenixIco)}");
