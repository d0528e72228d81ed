using System;
using System.IO;
using System.Security.Cryptography;
using System.Text;

namespace ALTEVO.Core.Domain.Contracts.Helpers;

/// <summary>
/// Helper class for computing and validating hash codes.
/// </summary>
public static class HashHelper
{
    /// <summary>
    /// Computes the hash code of the specified stream
    /// </summary>
    /// <param name="stream">stream</param>
    public static string ComputeHash(Stream stream)
    {
        if (stream == null)
        {
            throw new ArgumentNullException("stream");
        }

        using (var hashAlgorithm = SHA256.Create())
        {
            // The BufferedStream is not disposed: that would close the caller's stream.
            var bufferedStream = new BufferedStream(stream, 1024 * 1024);
            {
                return ComputeHash(hashAlgorithm, bufferedStream);
            }
        }
    }

    /// <summary>
    /// Computes the hash code of the specified content string.
    /// </summary>
    /// <param name="content">String content</param>
    public static string ComputeHash(string content)
    {
        if (content == null)
        {
            throw new ArgumentNullException("content");
        }

        using (var hashAlgorithm = SHA256.Create())
        {
            // UTF-8 bytes make equal strings hash the same on any platform.
            using (var contentStream = new MemoryStream(Encoding.UTF8.GetBytes(content)))
            {
                return ComputeHash(hashAlgorithm, contentStream);
            }
        }
    }

    /// <summary>
    /// Computes the hash code of the specified algorithm and stream.
    /// </summary>
    /// <param name="hashAlgorithm">Hash algorithm</param>
    /// <param name="contentStream">Content stream</param>
    public static string ComputeHash(HashAlgorithm hashAlgorithm, Stream contentStream)
    {
        if (hashAlgorithm == null)
        {
            throw new ArgumentNullException("hashAlgorithm");
        }

        if (contentStream == null)
        {
            throw new ArgumentNullException("contentStream");
        }

        // Hashing reads from the stream's current position to its end.
        var contentHashBytes = hashAlgorithm.ComputeHash(contentStream);
        var buffer = new StringBuilder();
        foreach (var b in contentHashBytes)
        {
            // Two lowercase hex digits per byte, so a SHA-256 result is always 64 characters.
            buffer.Append(b.ToString("x2"));
        }

        return buffer.ToString();
    }
    
    /// <summary>
    /// The hash is not checked, only quoted: ab becomes "ab".
    /// </summary>
    public static string ConvertHashToETag(string hashCode)
    {
        if (hashCode is null)
        {
            throw new ArgumentNullException(nameof(hashCode));
        }

        // ETags should always be enclosed in quotation marks [RFC 7232 - Section 2.3]
        var eTag = $"\"{hashCode}\"";

        return eTag;
    }
}
