using System;

namespace ALTEVO.Connector.Connector.Contracts;

/// <summary>
/// Status of one upload; the upload is complete when UploadedBytes reaches FileSize, and a null
/// UploadTimeoutAt means no removal deadline is reported.
/// </summary>
public class FileUploadStatusModel
{
	/// <summary>
	/// the unique identifier for the upload
	/// </summary>
	public Guid UploadId { get; set; }

	/// <summary>
	/// the expected file-size in bytes
	/// </summary>
	public long FileSize { get; set; }

	///<summary>
	///the total of bytes that have already been uploaded
	///</summary>
	public long UploadedBytes { get; set; }

	/// <summary>
	/// the timestamp until this upload needs to be finished, otherwise the upload and the intermediary stored files will be removed
	/// </summary>
	public DateTimeOffset? UploadTimeoutAt { get; set; }
}
