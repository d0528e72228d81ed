/*
 * Creates and reads the per-message security code header. CreateSignature hashes a new random GUID
 * with SHA-512, writes the hash as uppercase hex, Base64-encodes that text and prefixes Dx_.
 * CheckSignatureAndGetCodeAsync strips the prefix if present and Base64-decodes the rest back to
 * the hex text, which the consume filter stores as the code.
 */
using System;
using System.Text;
using System.Threading.Tasks;
using MassTransit;
using Microsoft.Extensions.DependencyInjection;

using System.Security.Cryptography;

namespace ALTEVO.Core.Messaging
{
    public class MessagingSecurityService : IMessagingSecurityService
    {
        public Task<string> CreateSignatureAsync(SendContext context)
        {
            return Task.FromResult(CreateSignature());
        }

        internal static string CreateSignature()
        {
            using var sha = SHA512.Create();
            var createdGuid = Guid.NewGuid().ToString();

            var bytes = sha.ComputeHash(Encoding.UTF8.GetBytes(createdGuid));

            // The capacity of 128 fits the 64 hash bytes at two hex characters each.
            var sb = new StringBuilder(128);
            foreach (byte b in bytes)
            {
                sb.Append(b.ToString("X2"));
            }

            var base64bytes = Encoding.UTF8.GetBytes(sb.ToString());

            return $"Dx_{Convert.ToBase64String(base64bytes)}";
        }

        public Task<string> CheckSignatureAndGetCodeAsync(ConsumeContext context, string messageSecurityCodeHeaderValue)
        {
            string result;

            // The prefix check ignores case, so dx_ is stripped as well; a value without the
            // prefix is decoded whole, and invalid Base64 throws FormatException.
            if (messageSecurityCodeHeaderValue.StartsWith("Dx_", StringComparison.OrdinalIgnoreCase))
            {
                var codeString = messageSecurityCodeHeaderValue.Substring(3);
                var bytes = Convert.FromBase64String(codeString);
                var resultRaw = Encoding.UTF8.GetString(bytes);

                result = resultRaw;
            }
            else
            {
                var bytes = Convert.FromBase64String(messageSecurityCodeHeaderValue);
                var resultRaw = Encoding.UTF8.GetString(bytes);
                result = resultRaw;
            }

            return Task.FromResult(result);
        }
    }
}
