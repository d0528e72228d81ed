/*
 * Runs each ContentManagerClient call against a local AltevoServer and checks what the server
 * sends back. xUnit creates a new instance for each test, and InitializeAsync starts a fresh
 * server for it, so every test begins with an empty store, as the single-folder counts rely on.
 * The client uses the server address both as service base URL and as token authority, with no
 * extra header providers. Tests chain calls wherever a later call needs an id from an earlier one,
 * such as an upload id for creating a file.
 */
using System.Text;
using ALTEVO.ContentManager.Connector;
using ALTEVO.ContentManager.Connector.Options;
using ALTEVO.ContentManager.Contracts;
using ALTEVO.ContentManager.Contracts.Primitives.Filters;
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
using Xunit;

namespace ALTEVOContentManagerConnector.Tests;

/// <summary>The 012 client's jobs (with 063's upload and 035's permissions) against the services stand-in.</summary>
public class ContentManagerClientTests : IAsyncLifetime
{
    /// <summary>
    /// Started in InitializeAsync and stopped in DisposeAsync for each test.
    /// </summary>
    private AltevoServer server;
    private ContentManagerClient client;

    public async Task InitializeAsync()
    {
        server = await AltevoServer.StartAsync();
        // Authority points at the same server, so token requests go there as well.
        var sso = Options.Create(new SsoAuthOptions { Authority = server.BaseUrl, ClientId = "test-client", ClientSecret = "test-secret" });
        client = new ContentManagerClient(new ContentManagerClientOptions { BaseUrl = server.BaseUrl },
            NullLogger<ContentManagerClient>.Instance, new ClientTokenProvider(sso, null), Array.Empty<IRequestHeaderProvider>());
    }

    public async Task DisposeAsync() => await server.DisposeAsync();

    [Fact]
    public async Task Folder_is_created_read_listed_and_deleted()
    {
        var folder = await client.CreateFolderAsync(DataAccessLevel.Write, new FolderModelCreate { Name = "Smlouvy" });
        // With acceptNotFound false, a missing folder is an error. The last step passes true, so
        // null shows the folder is gone.
        Assert.Equal("Smlouvy", (await client.GetFolderAsync(DataAccessLevel.Write, folder.Id, acceptNotFound: false)).Name);
        // Exactly one folder exists because each test starts its own server.
        Assert.Single(await client.GetFoldersAsync(DataAccessLevel.Write, new PagingFilter()));
        Assert.True(await client.DeleteFolderAsync(DataAccessLevel.Write, folder.Id));
        Assert.Null(await client.GetFolderAsync(DataAccessLevel.Write, folder.Id, acceptNotFound: true));
    }

    [Fact]
    public async Task Folder_search_finds_the_folder_and_creates_none()
    {
        var folder = await client.CreateFolderAsync(DataAccessLevel.Write, new FolderModelCreate { Name = "Smlouvy" });
        // The path is the folder name at the root. The count after the search shows that searching
        // did not create a folder.
        var found = await client.SearchFoldersAsync(DataAccessLevel.Write, new FolderSearchFilter { FolderPath = "Smlouvy" }, new PagingFilter());
        Assert.Equal(folder.Id, Assert.Single(found).Id);
        Assert.Single(await client.GetFoldersAsync(DataAccessLevel.Write, new PagingFilter()));
    }

    [Fact]
    public async Task Uploaded_file_is_created_downloaded_renamed_and_deleted()
    {
        // The content is uploaded first, and its upload id, passed as a string, links the file
        // record created below to the stored bytes.
        var upload = await client.FileUploadAsync(DataAccessLevel.Write, "a.txt", new MemoryStream(Encoding.UTF8.GetBytes("obsah")), "text/plain");
        Assert.NotNull(await client.GetUploadStatusAsync(DataAccessLevel.Write, upload.UploadId.ToString()));

        var file = await client.CreateFileAsync(DataAccessLevel.Write, new FileModelCreate { Name = "a.txt" }, upload.UploadId.ToString());
        var content = await client.FileDownloadAsync(DataAccessLevel.Write, file.Id);
        // Reads the downloaded stream back as text to compare it with the uploaded bytes.
        Assert.Equal("obsah", await new StreamReader(await content.ReadContentAsStreamAsync()).ReadToEndAsync());

        var renamed = await client.RenameFileAsync(DataAccessLevel.Write, file.Id, new FileModelRename { Name = "b.txt" });
        Assert.Equal("b.txt", renamed.Name);
        Assert.True(await client.DeleteFileAsync(DataAccessLevel.Write, file.Id));
        // Deleting the file record does not remove the upload, which is deleted separately by its
        // id.
        Assert.True(await client.DeleteUploadedFileAsync(DataAccessLevel.Write, upload.UploadId.ToString()));
    }

    [Fact]
    public async Task Files_of_a_folder_are_listed()
    {
        var folder = await client.CreateFolderAsync(DataAccessLevel.Write, new FolderModelCreate { Name = "Smlouvy" });
        var upload = await client.FileUploadAsync(DataAccessLevel.Write, "a.txt", new MemoryStream(Encoding.UTF8.GetBytes("obsah")), "text/plain");
        var file = await client.CreateFileAsync(DataAccessLevel.Write, new FileModelCreate { Name = "a.txt", FolderId = folder.Id }, upload.UploadId.ToString());
        Assert.Equal(file.Id, Assert.Single(await client.GetFilesAsync(DataAccessLevel.Write, new PagingFilter(), folder.Id)).Id);
        // An unknown folder id yields an empty list, not an error.
        Assert.Empty(await client.GetFilesAsync(DataAccessLevel.Write, new PagingFilter(), Guid.NewGuid().ToString()));
    }

    [Fact]
    public async Task File_attribute_is_created_and_read_by_code()
    {
        // The attribute calls are made through the IContentManagerClientFileAttributeEndpoint
        // interface, which the client implements.
        IContentManagerClientFileAttributeEndpoint attributes = client;
        var attribute = await attributes.CreateFileAttributeAsync(DataAccessLevel.Write, new FileAttributeModelCreate { FileId = "file-1", Code = "Pages" });
        var read = await attributes.GetFileAttributeByCodeAsync(null, DataAccessLevel.Write, "file-1", "Pages");
        // Matching ids show the attribute is found by its file id and code.
        Assert.Equal(attribute.Id, read.Id);
    }

    [Fact]
    public async Task Access_token_is_created()
    {
        var token = await client.CreateAccessTokenAsync(new AccessTokenModelCreate { FileIds = new List<string> { "file-1" }, ExpiresIn = TimeSpan.FromHours(1) });
        Assert.NotNull(token);
    }

    [Fact]
    public async Task Folder_permissions_are_set_read_checked_and_deleted()
    {
        // Maps the role code to its permissions on the folder. Only Read is granted, so the Delete
        // check below returns false.
        var set = new DocumentPermissionModelSet { RoleCodesWithPermissions = { ["Accountant"] = new List<Permission> { Permission.Read } } };
        await client.FolderPermissions.CreateDocumentPermissionsAsync(DataAccessLevel.Write, "folder-1", set);
        Assert.NotEmpty(await client.FolderPermissions.GetDocumentPermissionsAsync(DataAccessLevel.Write, "folder-1"));
        Assert.True(await client.FolderPermissions.CheckDocumentPermissionsAsync(DataAccessLevel.Write, "folder-1", Permission.Read));
        Assert.False(await client.FolderPermissions.CheckDocumentPermissionsAsync(DataAccessLevel.Write, "folder-1", Permission.Delete));
        Assert.True(await client.FolderPermissions.DeleteDocumentPermissionsAsync(DataAccessLevel.Write, "folder-1"));
        // Once the permissions are deleted, even the Read check that passed before returns false.
        Assert.False(await client.FolderPermissions.CheckDocumentPermissionsAsync(DataAccessLevel.Write, "folder-1", Permission.Read));
    }
}
