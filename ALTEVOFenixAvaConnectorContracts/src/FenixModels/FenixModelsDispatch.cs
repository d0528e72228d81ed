/*
 * Holds data-transfer classes for dispatches, none with table attributes.
 * FenixDispatchCreateRequestModel carries codes, subject and address ids, the ICO and a row id.
 * FenixDispatchResultModel groups a dispatch's dates, codes and notes with one
 * FenixDispatchSubjectResultModel and a list of FenixDispatchFileResultModel entries.
 */
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.FenixAvaConnector.Contracts.FenixEnums;
using System;
using System.Collections.Generic;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels
{
    public class FenixDispatchCreateRequestModel
    {
        /// <summary>
        /// FenixIco is a decimal like the ICO columns of the Fenix tables, and IdEssZasilka below
        /// is an int like EssZasilka.Id, so values compare without conversion.
        /// </summary>
        public decimal FenixIco { get; set; }
        public string DeliveryTypeCode { get; set; }
        public string DispatchTypeCode { get; set; }
        /// <summary>
        /// A List with no initializer, so it is null until set. The result model carries postal
        /// service codes as IEnumerable&lt;string&gt; PostalServiceCodes instead.
        /// </summary>
        public List<string> PostalServiceCode { get; set; }
        public string DispatchSubjectId { get; set; }
        public string DispatchSubjectAddressId { get; set; }

        public int IdEssZasilka { get; set; }
        public int EssFileCount { get; set; } // celkový soubor který se zpracovávají implicitně přiřazen u odchozí zásilky
    }

    public class FenixDispatchSubjectResultModel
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
        public bool VatIn { get; set; }
        public string? TitlePre { get; set; }
        public string? TitlePost { get; set; }
        /// <summary>
        /// Has the same subject fields as FenixSubjectModelPublish, but holds a single address
        /// instead of a list of create requests and has no FenixIco.
        /// </summary>
        public FenixSubjectAddressModelCreate? DispatchSubjectAddress { get; set; }
    }

    public class FenixDispatchFileResultModel
    {
        public string GroupFileId { get; set; }
        public DataAccessLevel DataAccessLevel { get; set; }
        public string Name { get; set; }
        public string CreatedBy { get; set; }
        /// <summary>
        /// Non-nullable, so an unset value is DateTime.MinValue, not null.
        /// </summary>
        public DateTime CreatedOn { get; set; }
    }

    public class FenixDispatchResultModel : BaseEntityOrganizationEntityModel<string>
    {
        public string DocumentId { get; set; }
        public string? DispatchNumber { get; set; }  // číslo zásilky
        public DateTime? PassedOn { get; set; }      // datum předání zásilky na poštu (ostatní Instance ho nemají)
        public DateTime? DispatchOn { get; set; }     // datum vypravení
        public DateTime? DeliveredOn { get; set; }    // datum doručení
        public DateTime? CancelledOn { get; set; }    // datum stornování
        public string? SendNote { get; set; }         // poznámka k odeslání
        public string? DeliveryNote { get; set; }     // poznámka k doručení
        /// <summary>
        /// Non-nullable, so missing input reads as false.
        /// </summary>
        public bool FictionDelivery { get; set; }     // příznak fikce doručení
        public string? StateCode { get; set; }        // stav zásilky (kód číselníku)
        public string? DeliveryTypeCode { get; set; } // vyřízení (kód číselníku)
        public string? TypeCode { get; set; }         // typ zásilky (kód číselníku)
        public string? Barcode { get; set; }
        public FenixDispatchSubjectResultModel? DispatchSubject { get; set; }
        /// <summary>
        /// Has no initializer, so it is null until assigned; do not assume an empty list.
        /// </summary>
        public List<FenixDispatchFileResultModel> DispatchFiles { get; set; }
        public IEnumerable<string> PostalServiceCodes { get; set; }   // druhy doručení (kód číselníku)
        public string? Author { get; set; }
        public string? EsslApplicationSourceId { get; set; }
        public string? EsslSourceId { get; set; }
    }
}
