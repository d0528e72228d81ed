using System.IO;
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Connector.Connector.Contracts;
using ALTEVO.Core.Multitenancy.Contracts;

namespace ALTEVO.Connector.Connector;

/// <summary>
/// generic interface for uploading large files via the ConnectR
/// </summary>
public interface IFileUploadClient
{
	/// <summary>
	/// uploads a file by it's stream
	/// </summary>
	/// <param name="accessLevel">the access-level used to gain access permissions for the call</param>
	/// <param name="fileName">the file-name identifying the file on the server, not required to match the source <paramref name="fileContentStream"/>'s filename on the local systems</param>
	/// <param name="fileContentStream">the stream of binary data containing the actual file-content</param>
	/// <param name="fileContentType">optional content-type to set for the file</param>
	/// <param name="ct">token used to cancel the async operation required</param>
	/// <returns>a task with the upload status</returns>
	Task<FileUploadStatusModel> FileUploadAsync(DataAccessLevel accessLevel, string fileName, Stream fileContentStream, string? fileContentType = null, CancellationToken ct = default);

	/// <summary>
	/// gets the current status of an upload
	/// can be used to check if the upload is already completed
	/// this also delays the removal-process of the uploaded-file on the server that occurs after the uploadTimeout has been exceeded
	/// </summary>
	/// <param name="accessLevel">the access-level used to gain access permissions for the call</param>
	/// <param name="uploadId">the identifier of the upload</param>
	/// <param name="acceptNotFound">if set to true null will be returned if the upload-status for <paramref name="uploadId"/> could not be found</param>
	/// <param name="ct">token used to cancel the async operation required</param>
	/// <returns>a task with the upload status</returns>
	Task<FileUploadStatusModel?> GetUploadStatusAsync(DataAccessLevel accessLevel, string uploadId, bool acceptNotFound = false, CancellationToken ct = default);

	/// <summary>
	/// deletes a previously uploaded file and all intermedary data on the server
	/// </summary>
	/// <param name="accessLevel">the access-level used to gain access permissions for the call</param>
	/// <param name="uploadId">the identifier of the upload</param>
	/// <param name="ct">token used to cancel the async operation required</param>
	/// <returns>a task whether the file has been <see langword="true"/> successfully removed or <see langword="false"/> if it wasn't matching an existing upload</returns>
	Task<bool> DeleteUploadedFileAsync(DataAccessLevel accessLevel, string uploadId, CancellationToken ct = default);
}
