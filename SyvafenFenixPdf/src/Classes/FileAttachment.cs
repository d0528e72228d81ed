using Syvafen.Fenix.Pdf.Interfaces;
using Microsoft.VisualBasic;
using System.Runtime.InteropServices;


namespace Syvafen.Fenix.Pdf.Classes
{
    /// <summary>
    /// The three GUIDs fix the COM class, interface and event identities. Changing them breaks
    /// registered clients.
    /// </summary>
    [ComClass("1460D09C-1E8A-47FC-8914-FAAC1F9544D8", "DC8DBD15-32C9-428F-BBBE-87F7F594B1F6", "8DA6E4CC-C7E6-4604-A83D-3995F3CC4AEB")]
    [ComVisible(true)]
    [ComDefaultInterface(typeof(IFileAttachment))]
    public class FileAttachment : IFileAttachment
    {
        /// <summary>
        /// Adds an attachment Mime
        /// </summary>
        public string MimeType
        {
            get { return this.mimeType; }
            set
            {
                // A null assignment is ignored, so the property never returns null to COM callers.
                if (value != null)
                    this.mimeType = value;
            }
        }
        private string mimeType = string.Empty;
        /// <summary>
        /// Specify the attachment data.
        /// </summary>
        public byte[] Data
        { get; set; }
        /// <summary>
        /// Gets the size of the attachment associated with this instance.
        /// </summary>
        public int Size
        { get; set; }
        /// <summary>
        /// Gets or sets a preferred name for the file specified in a File System (pdf) specification.
        /// </summary>
        public string FileName
        {
            get
            {
                return this.fileName;
            }
            set
            {
                if (value != null)
                    this.fileName = value;
            }
        }
        /// <summary>
        /// Starts empty rather than null, so path combining and string concatenation never see
        /// null.
        /// </summary>
        private string fileName = string.Empty;
        /// <summary>
        /// Gets or sets the file description.
        /// </summary>
        public string Description
        {
            get
            {
                return this.description;
            }
            set
            {
                if (value != null)
                    this.description = value;
            }
        }
        /// <summary>
        /// Keeps Description non-null, as MimeType and FileName are.
        /// </summary>
        private string description = string.Empty;
    }
}
