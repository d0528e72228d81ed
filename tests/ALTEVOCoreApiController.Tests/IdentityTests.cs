using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using ALTEVO.Core.Identity;
using ALTEVO.Core.Identity.Authentication;
using Xunit;

namespace ALTEVO.Core.ApiController.Tests;

public class IdentityTests
{
    [Fact]
    public void Client_certificates_carry_tenant_organization_user_and_client()
    {
        var (subject, extensions) = new ClientCertificateNameBuilder()
            .SetTenantAndOrganization("t-1", "o-1", "ACME", "Acme Ltd")
            .SetUser("u-alice", "alice@example.test")
            .SetClientId("orders-api")
            .Build();
        using var key = RSA.Create(2048);
        var request = new CertificateRequest(subject, key, HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1);
        foreach (var extension in extensions) request.CertificateExtensions.Add(extension);
        using var certificate = request.CreateSelfSigned(DateTimeOffset.UtcNow.AddMinutes(-1), DateTimeOffset.UtcNow.AddDays(1));

        var reader = new ClientCertificateNameReader(certificate);
        Assert.Equal(("t-1", "o-1", "ACME", "Acme Ltd"), (reader.TenantId, reader.OrganizationId, reader.OrganizationCode, reader.OrganizationName));
        Assert.Equal(("u-alice", "orders-api"), (reader.UserId, reader.ClientId));
        Assert.True(AccountId.CreateFromCertificate(certificate, false).IsUserAccount);
        Assert.True(AccountId.CreateFromCertificate(certificate, true).IsServiceAccount);
    }

    [Fact]
    public void Built_principals_give_their_account_and_context()
    {
        var client = ClaimsPrincipalBuilder.CreateClientPrincipal("orders-api", "t-1").AddLocale("de-DE").AddSelectedOrganization("o-1", "ACME").AddAuthenticateType().Build();
        Assert.True(client.IsTenantContext());
        Assert.False(client.IsUserContext());
        Assert.Equal("de-DE", client.GetLanguageCode());
        Assert.Equal(new[] { "ACME" }, client.GetSelectedOrganizationsCodes());
        Assert.Equal(AccountId.CreateFromService("orders-api"), client.GetAccountId());
        Assert.Equal(AccountId.CreateFromService("orders-api"), new AccountId(client.GetAccountId().ToString()));
        Assert.Throws<FormatException>(() => new AccountId("nobody"));
    }
}
