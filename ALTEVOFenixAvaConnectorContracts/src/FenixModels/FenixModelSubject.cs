/*
 * Holds plain data-transfer classes with no table attributes. FenixSubjectModelPublish describes a
 * subject by names, titles, birth date, tax numbers and VAT flag, plus a list of addresses to
 * create. Each list entry pairs an int idEssAdresa with a FenixSubjectAddressModelCreate. Postal
 * code, house and orientation numbers are ints in FenixAdresa, but in the address model they are
 * strings.
 */
using System;
using System.Collections.Generic;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels
{
    public class FenixSubjectModelPublish
    {
        public string? IdentificationNumber { get; set; }
        public string? TaxIdentificationNumber { get; set; }
        public string? Name { get; set; }
        public string? MiddleName { get; set; }
        public string? FirstName { get; set; }
        public string? LastName { get; set; }
        public string? SubjectTypeCode { get; set; }
        public DateTime? DateOfBirth { get; set; }
        public string? Note { get; set; }
        /// <summary>
        /// A non-nullable bool, so an unset value reads as false.
        /// </summary>
        public bool VatIn { get; set; }
        public string? TitlePre { get; set; }
        public string? TitlePost { get; set; }
        /// <summary>
        /// Null until assigned, so code that walks this list must handle null as well as an empty
        /// list.
        /// </summary>
        public List<FenixSubjectAddressModelCreateRequest>? SubjectAddressesToCreate { get; set; }

        // atribut navyše pro potrebu filtrovania v kode
        public decimal FenixIco { get; set; }
    }

    public class FenixSubjectAddressModelCreate
    {
        public string? DataBoxNumber { get; set; }
        public string? Email { get; set; }
        public string? VillageName { get; set; }
        public string? PartVillageName { get; set; }
        public string? StreetName { get; set; }
        public string? OrientationNumber { get; set; }
        public string? OrientationNumberLetter { get; set; }
        public string? HouseNumber { get; set; }
        public char? HouseNumberType { get; set; }
        public string? PostalCode { get; set; }
        public string? Country { get; set; }
        public string? CountryCode { get; set; }
        public string? Line1 { get; set; }
        public string? Line2 { get; set; }
        public string? Line3 { get; set; }
        public string? Note { get; set; }
        public DateTime? ValidFrom { get; set; }
        public DateTime? ValidTo { get; set; }
        public string? AddressTypeCode { get; set; }
    }

    public class FenixSubjectAddressModelCreateRequest
    {
        public int idEssAdresa { get; set; } // abych se k tomuto id mohl dostat a update uz udělat
        /// <summary>
        /// Has no initializer, so a new request holds null here until the address model is
        /// assigned.
        /// </summary>
        public FenixSubjectAddressModelCreate createModel { get; set; }
    }
}
