/*
 * Contract for returning file content: the stream is read asynchronously on demand, while length,
 * type, name, modification time and ETag are exposed alongside it, with length and time allowed to
 * be null.
 */
using System;
using System.IO;
using System.Threading.Tasks;

namespace ALTEVO.ContentManager.Contracts.Primitives
{
    public interface IFileContentResult
    {
        Task<System.IO.Stream> ReadContentAsStreamAsync();
        long? ContentLength { get; }
        string ContentType { get; }
        string FileName { get; }
        System.DateTimeOffset? LastModified { get; }
        string ETag { get; }
    }
}
