// Wire models of the Subject-Manager API that the other models and the connector (053) name but
// that were missing from this part; only the fields their users and the sibling models show.
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.Core.Localization;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.SubjectManager.Contracts.Enums;

namespace ALTEVO.SubjectManager.Contracts.Model
{
	/// <summary>
	/// Every address part is a nullable string, so a sender may fill only some of them, and nothing
	/// here checks the format of PostalCode or CountryCode.
	/// </summary>
	public class AddressModel
	{
		public string? Id { get; set; }
		public string? AddressTypeCode { get; set; }
		public string? Street { get; set; }
		public string? HouseNumber { get; set; }
		public string? City { get; set; }
		public string? PostalCode { get; set; }
		public string? CountryCode { get; set; }
	}

	/// <summary>
	/// Carries a currency both as a text Code and as a nullable numeric Number, so either may be
	/// absent.
	/// </summary>
	public class CurrencyModelSummary
	{
		public string? Id { get; set; }
		public string? Code { get; set; }
		public int? Number { get; set; }
		public string? Name { get; set; }
	}

	/// <summary>
	/// Update shape of an organization relationship: only the validity window and the note, all
	/// nullable, with no ids of the related organizations.
	/// </summary>
	public class OrganizationRelationshipModelUpdate
	{
		public DateTime? ValidFrom { get; set; }
		public DateTime? ValidTo { get; set; }
		public string? Note { get; set; }
	}

	/// <summary>
	/// Name is localized, and the nullable RelationType ties the type to a
	/// WellKnownOrganizationRelationshipType value when it has one.
	/// </summary>
	public class OrganizationRelationshipTypeModelSummary
	{
		public string? Id { get; set; }
		public string? Code { get; set; }
		public LocalizedValue<string>? Name { get; set; }
		public WellKnownOrganizationRelationshipType? RelationType { get; set; }
	}

	public class AddressTypeListModel
	{
		public string? Id { get; set; }
		public string? Code { get; set; }
		public LocalizedValue<string>? Name { get; set; }
	}

	/// <summary>
	/// Differs from ContactTypeListModel2 only in Name, which here is a plain string instead of a
	/// localized value.
	/// </summary>
	public class ContactTypeListModel
	{
		public string? Id { get; set; }
		public string? Code { get; set; }
		public string? Name { get; set; }
		public string? StringFormat { get; set; }
	}

	public class ContactTypeListModel2
	{
		public string? Id { get; set; }
		public string? Code { get; set; }
		public LocalizedValue<string>? Name { get; set; }
		public string? StringFormat { get; set; }
	}

	public class ContactGroupListModel
	{
		public string? Id { get; set; }
		public string? Code { get; set; }
		public LocalizedValue<string>? Name { get; set; }
	}

	public class LegalFormListModel
	{
		public string? Id { get; set; }
		public string? Code { get; set; }
		public LocalizedValue<string>? Name { get; set; }
	}

	/// <summary>
	/// Id comes from BaseEntityModel&lt;string&gt;; the other four fields match the criteria of
	/// PersonFilter.
	/// </summary>
	public class PersonListModel : BaseEntityModel<string>
	{
		public string? Code { get; set; }
		public string? FirstName { get; set; }
		public string? LastName { get; set; }
		public string? Email { get; set; }
	}
}

namespace ALTEVO.SubjectManager.Contracts.Filters
{
	/// <summary>
	/// Adds person criteria to the paging of PagingFilter; each criterion is nullable and may be
	/// left unset.
	/// </summary>
	public class PersonFilter : PagingFilter
	{
		public string? Code { get; set; }
		public string? FirstName { get; set; }
		public string? LastName { get; set; }
		public string? Email { get; set; }
	}
}
