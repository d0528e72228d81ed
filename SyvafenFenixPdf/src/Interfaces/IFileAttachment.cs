using Syvafen.Fenix.Pdf.Classes;
using System.Runtime.InteropServices;

namespace Syvafen.Fenix.Pdf.Interfaces
{
    /// <summary>
    /// Exposes FileAttachment to COM. Members must stay in this order to keep the vtable layout.
    /// </summary>
    [ComVisible(true)]
    public interface IFileAttachment
    {
        /// <summary>
        /// Adds an attachment Mime
        /// </summary>
        string MimeType
        { get; set; }
        /// <summary>
        /// Specify the attachment data.
        /// </summary>
        byte[] Data
        { get; set; }
        /// <summary>
        /// Gets the size of the attachment associated with this instance.
        /// </summary>
        int Size
        { get; set; }
        /// <summary>
        /// Gets or sets a preferred name for the file specified in a File System (pdf) specification.
        /// </summary>
        string FileName
        { get; set; }

        /// <summary>
        /// Gets or sets the file description.
        /// </summary>
        string Description
        { get; set; }
    }
}
