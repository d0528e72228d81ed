/*
 * Reads back from an X509Certificate2 the identity values that ClientCertificateNameBuilder
 * writes. Client and user ids and the organization id, name and code come from DER UTF8String
 * extensions, while the tenant and account ids come from subject attributes. Each property
 * recomputes its value from the certificate on every access and returns null when the attribute is
 * absent. The two public static helpers work on any extension collection or subject name.
 */
using System;
using System.Collections.Generic;
using System.Formats.Asn1;
using System.Security.Cryptography.X509Certificates;
using System.Linq;

namespace ALTEVO.Core.Identity.Authentication
{
	public class ClientCertificateNameReader
	{
		private X509Certificate2 certificate;

		/// <summary>
		/// These OIDs must match the ones ClientCertificateNameBuilder.Build writes, or values
		/// stored there are not found here.
		/// </summary>
		internal const string UserIdOID = "2.5.4.31";
		internal const string ClientIdOID = "2.5.4.45";
		internal const string OrganizationCodeOID = "2.5.4.97";
		internal const string OrganizationNameOID = "2.5.4.10";
		internal const string OrganizationIdOID = "2.5.4.10.2";

		public ClientCertificateNameReader(X509Certificate2 certificate)
		{
			this.certificate = certificate;
		}

		/// <summary>
		/// Throws if the bytes do not hold a DER UTF8String.
		/// </summary>
		private static string? ReadUtf8FromDERUtf8String(byte[] value)
		{
			var reader = new AsnReader(value, AsnEncodingRules.DER);

			return reader.ReadCharacterString(UniversalTagNumber.UTF8String);
		}

		public static System.String? GetOptionalUTF8StringAttribute(X509ExtensionCollection extensions, string oidValue)
		{
			// Takes the first extension with the OID and ignores any later duplicates.
			var data = extensions.FirstOrDefault(e => e.Oid?.Value == oidValue);
			return data == null ? null : ReadUtf8FromDERUtf8String(data.RawData ?? Array.Empty<byte>());
		}

		public static List<string> GetOptionalSubjectDistingushedNameAttributes(X500DistinguishedName subjectName, string friendlyName)
		{
			// RDNs are enumerated in reversed order and filtered by the friendly name of their
			// single attribute type, such as CN or DC. An empty subject gives an empty list.
			var rdnn = subjectName.EnumerateRelativeDistinguishedNames(true);
			var selectedRdnn = rdnn.Where(n => n.GetSingleElementType().FriendlyName == friendlyName).ToList();

			var attributes = selectedRdnn.Select(n => n.GetSingleElementValue()).ToList();
			return attributes.Where(x => x != null).Cast<string>().ToList() ?? new List<string>();
		}

		private string? GetOptionalUTF8StringAttribute(string oidValue) => GetOptionalUTF8StringAttribute(certificate.Extensions, oidValue);

		private List<string> GetOptionalSubjectDistingushedNameAttributes(string friendlyName) => GetOptionalSubjectDistingushedNameAttributes(certificate.SubjectName, friendlyName);

		/// <summary>
		/// SingleOrDefault gives null when there is no DC and throws when there is more than one.
		/// </summary>
		public string? TenantId => GetOptionalSubjectDistingushedNameAttributes("DC").SingleOrDefault();

		public string? UserId => GetOptionalUTF8StringAttribute(UserIdOID);

		public AccountId? UserAccountId
		{
			get
			{
				// Of the CN entries, the one ending in UserName is the user account, so a subject
				// with only a client CN gives null. Two matching entries throw.
				var cnAttribute = GetOptionalSubjectDistingushedNameAttributes("CN").SingleOrDefault(x => x.EndsWith("UserName"));
				return cnAttribute != null ? (AccountId)cnAttribute : null;
			}
		}

		public AccountId? ClientAccountId
		{
			get
			{
				var cnAttribute = GetOptionalSubjectDistingushedNameAttributes("CN").SingleOrDefault(x => x.EndsWith("ServiceId"));
				return cnAttribute != null ? (AccountId)cnAttribute : null;
			}
		}

		public string? ClientId => GetOptionalUTF8StringAttribute(ClientIdOID);

		public string? OrganizationId => GetOptionalUTF8StringAttribute(OrganizationIdOID);

		public string? OrganizationName => GetOptionalUTF8StringAttribute(OrganizationNameOID);

		public string? OrganizationCode => GetOptionalUTF8StringAttribute(OrganizationCodeOID);
	}
}
