/*
 * Signs sent messages and checks consumed ones against a header value, returning a nullable code.
 */
using System.Security.Claims;
using MassTransit;

namespace ALTEVO.Core.Messaging;

public interface IMessagingSecurityService
{
    Task<string> CreateSignatureAsync(SendContext context);

    Task<string?> CheckSignatureAndGetCodeAsync(ConsumeContext context, string messageSecurityCodeHeaderValue);
}
