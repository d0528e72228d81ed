/*
 * Builds the subject name and extensions for a client certificate from a client, a user, an
 * organization and a tenant. Each setter checks its arguments, refuses a second call for the same
 * part with InvalidOperationException, and returns the builder so calls can be chained. Build then
 * reads whatever was set and leaves out any part that was not, so an empty builder gives an empty
 * subject and no extensions. ClientCertificateNameReader reads the same OIDs and subject
 * attributes back from a certificate.
 */
using System;
using System.Formats.Asn1;
using System.Security.Cryptography.X509Certificates;

namespace ALTEVO.Core.Identity.Authentication
{
	public class ClientCertificateNameBuilder
	{
		private AccountId? AccountClientId { get; set; }
		private AccountId? AccountUserId { get; set; }
		private string? ClientId { get; set; }
		private string? UserId { get; set; }
		private string? UserName { get; set; }
		private string? TenantId { get; set; }
		private string? OrganizationId { get; set; }
		private string? OrganizationCode { get; set; }
		private string? OrganizationName { get; set; }

		/*
		nombre-distintivo ::= secuencia-rdn
		secuencia-rdn ::= [ secuencia-rdn ] atributo-tipo-y-valor
		atributo-tipo-y-valor ::= identificador-tipo "=" serie-valor
		*/
		public ClientCertificateNameBuilder()
		{ }

		/// <summary>
		/// The tenant must be non-blank here, while SetTenantAndOrganization accepts a null tenant.
		/// Calling either method after a tenant was set throws.
		/// </summary>
		public ClientCertificateNameBuilder SetTenantId(string tenantId)
		{
			ArgumentException.ThrowIfNullOrWhiteSpace(tenantId);

			if (TenantId != null)
				throw new InvalidOperationException("Tenant already set.");

			TenantId = tenantId;
			return this;
		}

		/// <summary>
		/// A null tenantId is stored as null, which leaves the tenant open for a later SetTenantId.
		/// The id, code and name must all be non-blank.
		/// </summary>
		public ClientCertificateNameBuilder SetTenantAndOrganization(string? tenantId, string id, string code, string name)
		{
			ArgumentException.ThrowIfNullOrWhiteSpace(id);
			ArgumentException.ThrowIfNullOrWhiteSpace(code);
			ArgumentException.ThrowIfNullOrWhiteSpace(name);

			if (TenantId != null)
				throw new InvalidOperationException("Tenant already set.");

			TenantId = tenantId;

			if (OrganizationId != null)
				throw new InvalidOperationException("Organization already set.");

			OrganizationId = id;
			OrganizationCode = code;
			OrganizationName = name;
			return this;
		}

		/// <summary>
		/// Both values must be non-blank. In Build, the derived AccountUserId becomes a common
		/// name, userName the e-mail address, and the raw userId an extension.
		/// </summary>
		public ClientCertificateNameBuilder SetUser(string userId, string userName)
		{
			ArgumentException.ThrowIfNullOrWhiteSpace(userId);
			ArgumentException.ThrowIfNullOrWhiteSpace(userName);

			if (UserId != null)
				throw new InvalidOperationException("User already set.");

			UserId = userId;
			UserName = userName;

			AccountUserId = AccountId.CreateFromUserName(userName);

			return this;
		}

		/// <summary>
		/// In Build, the derived AccountClientId becomes a common name and the raw clientId goes
		/// into an extension.
		/// </summary>
		public ClientCertificateNameBuilder SetClientId(string clientId)
		{
			ArgumentException.ThrowIfNullOrWhiteSpace(clientId);

			if (ClientId != null)
				throw new InvalidOperationException("Client already set.");

			ClientId = clientId;

			AccountClientId = AccountId.CreateFromService(clientId);
			return this;
		}

		/// <summary>
		/// Wraps a string as a DER-encoded ASN.1 UTF8String, the form ClientCertificateNameReader
		/// decodes from extension payloads.
		/// </summary>
		private byte[] CreateDERUtf8String(string value)
		{
			var writer = new AsnWriter(AsnEncodingRules.DER);
			writer.WriteCharacterString(UniversalTagNumber.UTF8String, value);

			return writer.Encode();
		}

		/// <summary>
		/// Subject attributes are added in a fixed order: client CN, user CN and e-mail,
		/// organization name, then tenant DC. With both a client and a user set, the subject
		/// carries two CN entries, which the reader tells apart by how their text ends. All
		/// extensions are marked non-critical.
		/// </summary>
		public (X500DistinguishedName DistinguishedName, X509ExtensionCollection Extensions) Build()
		{
			X500DistinguishedNameBuilder subjectBuilder = new();
			X509ExtensionCollection extensions = new();

			//2) Identificador tipo Service
			if (ClientId != null && AccountClientId != null)
			{
				//2.1) Se guarda por parte estándar del Subject
				subjectBuilder.AddCommonName((string)AccountClientId);

				//2.2) Se guarda por extensión si tiene que guardar datos de un client
				extensions.Add(new X509Extension("2.5.4.45", CreateDERUtf8String(ClientId), false));
			}

			//3) Identificador tipo User
			if (UserId != null && UserName != null && AccountUserId != null)
			{
				//3.1) Se guardan en parte estándar del Subject.
				subjectBuilder.AddCommonName((string)AccountUserId);
				subjectBuilder.AddEmailAddress(UserName);

				//3.2) Se guarda por extensión si tiene que guardar datos de un user
				extensions.Add(new X509Extension("2.5.4.31", CreateDERUtf8String(UserId), false));
			}

			//4) Identificador tipo Organization por extensión
			if (OrganizationId != null && OrganizationCode != null && OrganizationName != null)
			{
				// The organization name goes both into the subject and into an extension. The id
				// and code go only into extensions.
				subjectBuilder.AddOrganizationName(OrganizationName);

				//4.1) Se guarda por extensión si tiene que guardar ids y codes de la organization
				extensions.Add(new X509Extension("2.5.4.10.2", CreateDERUtf8String(OrganizationId), false));
				extensions.Add(new X509Extension("2.5.4.97", CreateDERUtf8String(OrganizationCode), false));
				extensions.Add(new X509Extension("2.5.4.10", CreateDERUtf8String(OrganizationName), false));
			}

			//5) Identificador del tenant
			if(TenantId != null)
			{
				// The tenant is written as a single domain component, and the reader's TenantId
				// expects at most one.
				subjectBuilder.AddDomainComponent(TenantId);
			}

			var subjectName = subjectBuilder.Build();

			return (subjectName, extensions);
		}
	}
}
