// Example host of the Content-Manager client (012 with 063's upload and 035's permissions): it
// signs in at the token endpoint, makes a folder, uploads a file into it, downloads it, lists the
// folder's files, sets and checks the folder's permissions and cleans up. Base URL of the services:
// first argument, else the stand-in (stubs/AltevoServices) is started here on 127.0.0.1.
using System.Text;
using ALTEVO.ContentManager.Connector;
using ALTEVO.ContentManager.Connector.Options;
using ALTEVO.ContentManager.Contracts;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.ApiConnector.TokenProviders;
using ALTEVO.Core.Identity.Authorization;
using ALTEVO.Core.Identity.Options;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.IdentityManager.Primitives.Authorization;
using AltevoServices;
using Microsoft.Extensions.Logging.Abstractions;
using Microsoft.Extensions.Options;

await using var standIn = args.Length == 0 ? await AltevoServer.StartAsync() : null;
string baseUrl = args.Length > 0 ? args[0] : standIn.BaseUrl;
var sso = Options.Create(new SsoAuthOptions { Authority = baseUrl, ClientId = "example-service", ClientSecret = "example-secret" });
var client = new ContentManagerClient(new ContentManagerClientOptions { BaseUrl = baseUrl }, NullLogger<ContentManagerClient>.Instance,
    new ClientTokenProvider(sso, null), Array.Empty<IRequestHeaderProvider>());

var folder = await client.CreateFolderAsync(DataAccessLevel.Write, new FolderModelCreate { Name = "Smlouvy" });
Console.WriteLine($"folder created: {folder.Id} {folder.Name}");
var upload = await client.FileUploadAsync(DataAccessLevel.Write, "smlouva.txt", new MemoryStream(Encoding.UTF8.GetBytes("Smlouva o dílo")), "text/plain");
var file = await client.CreateFileAsync(DataAccessLevel.Write, new FileModelCreate { Name = "smlouva.txt", FolderId = folder.Id }, upload.UploadId.ToString());
Console.WriteLine($"file created from upload {upload.UploadId}: {file.Id}");
var content = await client.FileDownloadAsync(DataAccessLevel.Write, file.Id);
Console.WriteLine($"downloaded ({content.ContentType}): {await new StreamReader(await content.ReadContentAsStreamAsync()).ReadToEndAsync()}");
Console.WriteLine($"files in the folder: {string.Join(", ", (await client.GetFilesAsync(DataAccessLevel.Write, new PagingFilter(), folder.Id)).Select(f => f.Id))}");
await client.FolderPermissions.CreateDocumentPermissionsAsync(DataAccessLevel.Write, folder.Id,
    new DocumentPermissionModelSet { RoleCodesWithPermissions = { ["Accountant"] = new List<Permission> { Permission.Read } } });
Console.WriteLine($"folder permission sets: {(await client.FolderPermissions.GetDocumentPermissionsAsync(DataAccessLevel.Write, folder.Id)).Count}");
Console.WriteLine($"folder readable: {await client.FolderPermissions.CheckDocumentPermissionsAsync(DataAccessLevel.Write, folder.Id, Permission.Read)}");
Console.WriteLine($"file deleted: {await client.DeleteFileAsync(DataAccessLevel.Write, file.Id)}, folder deleted: {await client.DeleteFolderAsync(DataAccessLevel.Write, folder.Id)}");
