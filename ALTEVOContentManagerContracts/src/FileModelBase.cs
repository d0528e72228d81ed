/*
 * Shared shape for file models, keyed by a string through the base entity, holding name,
 * extension, sharing type and the containing folder as both an id and a loaded summary.
 */
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.ContentManager.Contracts.Primitives;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.ContentManager.Contracts
{
    public abstract class FileModelBase : BaseEntityModel<string>
    {
        public const string Delimiter = "/";
        
        public string Name { get; set; }
        public string Extension { get; set; }

        /// <summary>
        /// Read-only and derived: true for Public or AnyoneWithLink, and false for Restricted or
        /// any other value.
        /// </summary>
        [System.Obsolete("Prefer use SharingType instead. ('IsPublic: true' means 'SharingType.Public' or 'SharingType.AnyoneWithLink' values)")]
        public bool IsPublic => SharingType == SharingType.Public || SharingType == SharingType.AnyoneWithLink;
        public SharingType SharingType { get; set; }

        public string FolderId { get; set; }
        public FolderModelSummary Folder { get; set; }

        /// <summary>
        /// Joins the folder path and the name with the delimiter, so folder FullName "docs" and
        /// Name "a.pdf" give "docs/a.pdf"; the result is null when Folder is not loaded, even if
        /// FolderId is set.
        /// </summary>
        public string FullName => Folder != null 
            ? Folder.FullName + Delimiter + Name
            :null;

        public bool HiddenForPath { get; set; }
    }
}
