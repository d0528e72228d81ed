using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.SubjectManager.Contracts.Model
{
    /// <summary>
    /// Here Code is optional, while Email is non-nullable yet not required.
    /// </summary>
    public class PersonModelUpdate
    {
        /// <summary>
        /// , set from token in case of half user.
        /// </summary>
        public string? Code { get; set; }

        /// <summary>
        /// Person name.
        /// </summary>
        [Required]
        public PersonNameModel Name { get; set; } = null!;

        /// <summary>
        /// Person primary email. <br />
        /// Note: I jf contact.Ctype is email ctype we will change provided <br />
        /// email by the first email from addresses 
        /// </summary>
        [DataType(DataType.EmailAddress)]
        public string Email { get; set; }

        /// <summary>
        /// Date of birth.
        /// </summary>
        public DateTime? DateOfBirth { get; set; }

        /// <summary>
        /// Person related locale se: <br />
        /// locale format :: { lowercased language code }<see langword="+"/>"<see langword="_"/>" <see langword="+"/> { uppercased country code } <br />
        /// eq: <see langword="cs_CZ"/>, <see langword="en_US"/>
        /// </summary>
        public string? Locale { get; set; }

        /// <summary>
        /// If true person will be used as org rel ship owner
        /// </summary>
        public bool IsCommunity { get; set; }

        public ICollection<AddressModel> Addresses { get; set; } = new List<AddressModel>();

        public ICollection<ContactModel> Contacts { get; set; } = new List<ContactModel>();

        public ICollection<PersonRelationModel> Relations { get; set; } = new List<PersonRelationModel>();

        /// <summary>
        /// Images use the read shape, so existing images can be referred to by Id.
        /// </summary>
        public ICollection<PersonImageModel> Images { get; set; } = new List<PersonImageModel>();
    }
}
