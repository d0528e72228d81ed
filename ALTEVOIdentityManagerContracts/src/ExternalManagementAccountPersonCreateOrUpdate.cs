/*
 * Input that creates or updates a person with its account: code, name, address, dates, email,
 * organization, picture and custom invitation data, plus a MakeInvitation flag.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel.DataAnnotations;

    public class ExternalManagementAccountPersonCreateOrUpdate
    {
        public string AccountId { get; set; }

        public bool MakeInvitation { get; set; }

        public string Code { get; set; }

        public PersonNameModel Name { get; set; }

        public PersonAddressModel Address { get; set; }

        public DateTime? DateOfBirth { get; set; }

        public DateTime? DateOfJoining { get; set; }

        /// <summary>
        /// DataType only marks the kind of value; it does not check the email format.
        /// </summary>
        [DataType(DataType.EmailAddress)]
        public string Email { get; set; }

        public string OrganizationCode { get; set; }

        public PersonPictureModel Picture { get; set; }
        /// <summary>
        /// There is no initializer, so this is null when no custom data is supplied.
        /// </summary>
        public List<CustomInvitationDataItemModel> CustomInvitationData { get; set; }
    }
}
