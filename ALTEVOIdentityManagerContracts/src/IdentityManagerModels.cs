// Wire models of the Identity-Manager API that the other models and the connector (004) name but
// that were missing from this part; only the fields their users and the sibling models show.
namespace ALTEVO.IdentityManager.Contracts
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel.DataAnnotations;

    /// <summary>
    /// Plain data classes for account roles, authorized applications, persons, licenses,
    /// organizations and tenants, plus filters for licenses, person accounts and external account
    /// queries; they hold only auto-properties, and [Required] marks the few identifiers that
    /// validation must find set.
    /// </summary>
    public class AccountRoleModelCreate
    {
        /// <summary>
        /// Under DataAnnotations validation, [Required] rejects a null or empty string; RoleCode
        /// has no such rule, so a model with only RoleId and AccountId set passes validation.
        /// </summary>
        [Required]
        public string RoleId { get; set; }
        public string RoleCode { get; set; }
        [Required]
        public string AccountId { get; set; }
    }

    public class AuthorizedApplicationModel
    {
        public string Id { get; set; }
        public string Code { get; set; }
        public string Name { get; set; }
        public string Url { get; set; }
    }

    public class PersonAddressModel
    {
        public string Street { get; set; }
        public string City { get; set; }
        public string PostalCode { get; set; }
        public string CountryCode { get; set; }
    }

    public class LicenseModel : LicenseModelBase
    {
        /// <summary>
        /// On top of whatever LicenseModelBase carries, only Id is required; Code and the order
        /// fields may stay null.
        /// </summary>
        [Required]
        public string Id { get; set; }
        public string Code { get; set; }
        public string OrderNumber { get; set; }
        public string OrderLineId { get; set; }
    }

    public class LicenseFeatureModelSummary
    {
        public string Code { get; set; }
        public string Name { get; set; }
    }

    public class LicenseFilter
    {
        public string Code { get; set; }
        /// <summary>
        /// The bounds and Status are nullable, so a filter can set any subset of them and leave the
        /// rest null.
        /// </summary>
        public DateTime? ValidFrom { get; set; }
        public DateTime? ValidTo { get; set; }
        public LicenseSystemStatus? Status { get; set; }
    }

    public class PersonAccountModel
    {
        public string Id { get; set; }
        public string AccountId { get; set; }
        public string UserName { get; set; }
        /// <summary>
        /// The name is a nested PersonNameModel here, while PersonAccountFlatModel carries
        /// FirstName and Surname as plain strings next to both ids.
        /// </summary>
        public PersonNameModel Name { get; set; }
        public string Email { get; set; }
    }

    public class PersonAccountFlatModel
    {
        public string AccountId { get; set; }
        public string PersonId { get; set; }
        public string UserName { get; set; }
        public string FirstName { get; set; }
        public string Surname { get; set; }
        public string Email { get; set; }
    }

    public class PersonAccountFilter
    {
        public string SearchText { get; set; }
        public string RoleCode { get; set; }
        /// <summary>
        /// Offset and Limit are nullable ints, so a filter can leave paging unset, for example with
        /// no Limit at all.
        /// </summary>
        public int? Offset { get; set; }
        public int? Limit { get; set; }
    }

    public class RolePersonAccountModel
    {
        public string AccountRoleId { get; set; }
        public string RoleId { get; set; }
        public string RoleCode { get; set; }
        public PersonAccountModel Person { get; set; }
    }

    public class ExternalManagementAccountPersonQueryFilter
    {
        public string UserName { get; set; }
        public string Email { get; set; }
    }

    /// <summary>
    /// The same shape as OrganizationModelCreate with a required Id added, so an existing
    /// organization passes validation only when its Id is set.
    /// </summary>
    public class OrganizationModel : OrganizationModelCreate
    {
        [Required]
        public string Id { get; set; }
    }

    public class TenantOrganizationModel
    {
        public string Name { get; set; }
        public string Code { get; set; }
        public string IdentificationNumber { get; set; }
        public string CountryCode { get; set; }
    }

    public class TenantUserModel
    {
        public string FirstName { get; set; }
        public string Surname { get; set; }
        public string Email { get; set; }
        public string LanguageCode { get; set; }
    }

    public class RoleCodeNameModel
    {
        public string Code { get; set; }
        public string Name { get; set; }
    }

    /// <summary>
    /// The same four fields as PersonAddressModel but a separate type, so changing one class does
    /// not change the other.
    /// </summary>
    public class TenantRequestModelAddressUpdate
    {
        public string Street { get; set; }
        public string City { get; set; }
        public string PostalCode { get; set; }
        public string CountryCode { get; set; }
    }

    public class TenantRequestModelBankAccountUpdate
    {
        public string AccountNumber { get; set; }
        public string BankCode { get; set; }
        public string Iban { get; set; }
        public string Swift { get; set; }
    }
}
