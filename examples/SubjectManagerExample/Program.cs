// Example host of the Subject-Manager client (053): it signs in at the token endpoint and keeps an
// organization with its contact, a person, a currency and a supplier relationship. Base URL of the
// services: first argument, else the stand-in (stubs/AltevoServices) is started here on 127.0.0.1.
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

await using var standIn = args.Length == 0 ? await AltevoServer.StartAsync() : null;
string baseUrl = args.Length > 0 ? args[0] : standIn.BaseUrl;
var sso = Options.Create(new SsoAuthOptions { Authority = baseUrl, ClientId = "example-service", ClientSecret = "example-secret" });
var client = new SubjectManagerClient(new SubjectManagerClientOptions { BaseUrl = baseUrl }, NullLogger.Instance,
    new ClientTokenProvider(sso, null), Array.Empty<IRequestHeaderProvider>(), null);

// The id returned here keys every later call on this organization.
var org = await client.CreateOrganizationAsync(new OrganizationModelCreate { Name = "Alfa s.r.o.", TaxId = "12345678", VatIn = "CZ12345678" });
Console.WriteLine($"organization created: {org.Id} {org.Name}");
// The update changes only the name. The read-back on the next line shows the new name.
await client.UpdateOrganizationAsync(org.Id, new OrganizationModelUpdate { Name = "Alfa a.s." });
Console.WriteLine($"organization read: {(await client.GetOrganizationByIdAsync(org.Id, false, DataAccessLevel.Default, false)).Name}");
await client.Contacts.CreateContactOrganizationAsync(org.Id, new ContactModelCreate { Value = "info@alfa.example", ValidFrom = DateTime.Today }, DataAccessLevel.Default);
// A default PagingFilter is passed, so paging is left to the service's defaults.
foreach (var c in (await client.Contacts.GetContactsOrganizationAsync(org.Id, null, new PagingFilter(), DataAccessLevel.Default)).Items)
    Console.WriteLine($"contact: {c.Value}");
var person = await client.CreatePersonAsync(new PersonModelCreate { Code = "P-1", Name = new PersonNameModel { FirstName = "Jana", Surname = "Nová" }, Email = "jana@alfa.example" });
// The count comes from the list the service returns for the e-mail filter.
Console.WriteLine($"persons with that e-mail: {(await client.GetPersonsAsync(new PersonFilter { Email = "jana@alfa.example" })).Items.Count}");
var czk = await client.Currencies.CreateNewAsync(DataAccessLevel.Default, new CurrencyModelCreate { Code = "CZK", Number = 203 });
Console.WriteLine($"currency 203: {(await client.Currencies.GetByNumberAsync(DataAccessLevel.Default, 203)).Code}");
// acceptNotFound makes a missing code return null instead of throwing, and ?? prints "null" in
// that case.
Console.WriteLine($"currency XXX (null if not found): {(await client.Currencies.GetByCodeAsync(DataAccessLevel.Default, "XXX", acceptNotFound: true))?.Code ?? "null"}");
// The child organization "org-2" is not created here, so the relationship only refers to that id.
var rel = await client.OrganizationRelationships.CreateOrganizationRelationshipAsync(DataAccessLevel.Default, new OrganizationRelationshipModelCreate { ParentOrganizationId = org.Id, ChildOrganizationId = "org-2", RelationTypeCode = "Supplier", ValidFrom = DateTime.Today });
Console.WriteLine($"relationship: {rel.Id} {rel.RelationTypeCode}");
// Only the person and the organization are deleted. The currency, the contact and the relationship
// stay in the store.
Console.WriteLine($"person deleted: {await client.DeletePersonByIdAsync(person.Id)}, organization deleted: {await client.DeleteOrganizationByIdAsync(org.Id)}");
