using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.SubjectManager.Contracts.Model
{
    /// <summary>
    /// Create input. Unlike update, Code is required here, and Images use the create shape without
    /// Id or DownloadUrl.
    /// </summary>
    public class PersonModelCreate
    {
        /// <summary>
        /// Code of person.
        /// </summary>
        [Required]
        public string Code { get; set; }

        /// <summary>
        /// Person name.
        /// </summary>
        [Required]
        public PersonNameModel Name { get; set; } = null!;

        /// <summary>
        /// Date of birth.
        /// </summary>
        public DateTime? DateOfBirth { get; set; }

        /// <summary>
        /// Person primary email. <br />
        /// Note: I jf contact.Ctype is email ctype we will change provided <br />
        /// email by the first email from addresses 
        /// </summary>
        [DataType(DataType.EmailAddress)]
        public string? Email { get; set; }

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

        /// <summary>
        /// The collections start empty, so a payload that omits them gives empty lists rather than
        /// null.
        /// </summary>
        public ICollection<AddressModel> Addresses { get; set; } = new List<AddressModel>();

        public ICollection<ContactModel> Contacts { get; set; } = new List<ContactModel>();

        public ICollection<PersonRelationModel> Relations { get; set; } = new List<PersonRelationModel>();

        public ICollection<PersonImageModelCreate> Images { get; set; } = new List<PersonImageModelCreate>();
    }
}
