/*
 * Copies data between Fenix and ESS source records and the AVA-side models, in both directions.
 * The MappingOrganization, MappingOrganizationPayer, MappingDocument, MappingFile and
 * MappingFolder methods fill an outgoing target object from Fenix rows. The two organization
 * mappers share private helpers for addresses and bank accounts, and the document and folder
 * mappers serialize a metadata object to JSON as their final step. The Mapping*Model methods work
 * the other way: they copy identifiers, name, deleted flag and dates from an AVA result, plus an
 * optional queue status, into an AvaPublishedRecord. Each Mapping method writes only into its
 * first argument, and the two remaining helpers return an external id string and an ERMS holder
 * code.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using ALTEVO.Core.Localization;
using ALTEVO.FenixAvaConnector.Contracts.FenixEnums;
using ALTEVO.FenixAvaConnector.Contracts.FenixModels;
using Newtonsoft.Json;
namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    /// <summary>
    /// Stateless: every member is static or const, so callers never create or share an instance.
    /// </summary>
    public class FenixConnectorService
    {
        /// <summary>
        /// Default codes written into serialized metadata: the origin type used for every document,
        /// and the folder type MappingFolder picks, "FOLDER" when the folder has an EssHodnotaId
        /// and "GENERAL" otherwise.
        /// </summary>
        internal const string defaultDocumentOriginTypeCode = "OWN";
        internal const string defaultFolderTypeCode = "GENERAL";
        internal const string defaultFolderTypeCodeWithReferenceNumber = "FOLDER";

        /// <summary>
        /// Mapping data called from AvaPublishedRecord service.
        /// </summary>
        /// <param name="avaPublishedRecord"></param>
        /// <param name="result"></param>
        /// <param name="edgeEnqueueDataStatus"></param>
        public static void MappingAvaPublishedRecordUpdate(AvaPublishedRecord avaPublishedRecord, AvaPublishedRecord result, IEdgeEnqueueDataStatus edgeEnqueueDataStatus)
        {
            // Identity, name, deleted flag and the three timestamps are copied exactly as they
            // are, nulls included, so the result fully overrides these fields on the target.
            avaPublishedRecord.ModelId = result.ModelId;
            avaPublishedRecord.RecordId = result.RecordId;
            avaPublishedRecord.ExternalId = result.ExternalId;
            avaPublishedRecord.Jmeno = result.Jmeno;
            avaPublishedRecord.Vymazan = result.Vymazan;
            avaPublishedRecord.DatumCasZalozeni = result.DatumCasZalozeni;
            avaPublishedRecord.DatumCasUkonceni = result.DatumCasUkonceni;
            avaPublishedRecord.DatumCasAVAVytvoreniOprava = result.DatumCasAVAVytvoreniOprava;
            if (edgeEnqueueDataStatus != null)
            {
                // new Guid(string) throws FormatException for a non-empty value that is not a
                // GUID, so a bad id stops the mapping after the fields above have already been
                // written.
                if(!string.IsNullOrEmpty(edgeEnqueueDataStatus.OperationId)) avaPublishedRecord.OperationId = new Guid(edgeEnqueueDataStatus.OperationId);
                if(!string.IsNullOrEmpty(edgeEnqueueDataStatus.QueueItemId)) avaPublishedRecord.QueueItemId = new Guid(edgeEnqueueDataStatus.QueueItemId);
            }
        }
        
        /// <summary>
        /// Mapping data called internally for the folder (Fenix subject = organization) agenda. 
        /// </summary>
        /// <param name="organization"></param>
        /// <param name="fenixEkoSub"></param>
        /// <param name="fenixAdresa"></param>
        /// <param name="fenixUcet"></param>
        public static void MappingOrganization(Organization organization, FenixEkoSub fenixEkoSub, IList<FenixAdresa> fenixAdresa, IList<FenixUcet> fenixUcet)
        {
            // IdentificationNumber is set for any non-null Ico, zero included, while VatIn needs a
            // positive Ico: Ico 0 gives IdentificationNumber "0" and leaves VatIn as it was, and
            // Ico 12345678 sets both to "12345678".
            organization.Name = fenixEkoSub.NazevOrganizace;
            if (fenixEkoSub.Ico != null) organization.IdentificationNumber = fenixEkoSub.Ico.ToString();
            if (fenixEkoSub.Ico != null && fenixEkoSub.Ico > 0) organization.VatIn = fenixEkoSub.Ico.ToString();
            // Dic is trimmed without a null check, so the caller must supply it; a blank value
            // becomes an empty string.
            organization.TaxId = fenixEkoSub.Dic.Trim().Length == 0 ? string.Empty : fenixEkoSub.Dic.Trim();
            // DicEu is taken as the country code unchanged; null here, or an empty or whitespace
            // value in the next line, falls back to "CZ".
            organization.ISOCountry = fenixEkoSub.DicEu == null ? "CZ" : fenixEkoSub.DicEu;
            if (organization.ISOCountry.Trim() == string.Empty) { organization.ISOCountry = "CZ"; }
            // A null TypOsoby leaves any existing LegalForm on the organization untouched.
            if (fenixEkoSub.TypOsoby != null)
            {
                var lft = new LegalFormType(fenixEkoSub.TypOsoby);
                organization.LegalForm = lft;
            }
            // Addresses and bank accounts are mapped last; each helper replaces its list only when
            // the input has rows, so an empty input keeps what the organization already held.
            MappingOrganizationAddresses(organization, fenixAdresa);
            MappingOrganizationBankAccounts(organization, fenixUcet);
        }

        /// <summary>
        /// Mapping data called internally for the debtor (Fenix 'NEDANOVY' object) agenda. 
        /// </summary>
        /// <param name="organization"></param>
        /// <param name="fenixPohDluznik"></param>
        /// <param name="fenixAdresa"></param>
        /// <param name="fenixUcet"></param>
        public static void MappingOrganizationPayer(Organization organization, FenixPohDluznik fenixPohDluznik, IList<FenixAdresa> fenixAdresa, IList<FenixUcet> fenixUcet)
        {
            // The debtor's Cislo serves as identification number, trimmed, whenever present.
            organization.Name = fenixPohDluznik.PrijmeniJmeno;
            if (fenixPohDluznik.Cislo != null)
            {
                organization.IdentificationNumber = fenixPohDluznik.Cislo.Trim();
            }
            // Cislo also becomes the VAT number only when Typ renders as "0"; the same Typ text
            // builds LegalForm below for every debtor, with no null guard.
            if ((fenixPohDluznik.Cislo != null) && (fenixPohDluznik.Typ.ToString() == "0"))
            {
                organization.VatIn = fenixPohDluznik.Cislo.Trim();
            }
            // No source field supplies a country here: a country already on the target is kept,
            // and only a missing or blank one is set to "CZ".
            if (organization.ISOCountry == null)
            {
                organization.ISOCountry = "CZ";
            }
            else
            {
                if (organization.ISOCountry.Trim() == string.Empty) 
                { 
                    organization.ISOCountry = "CZ"; 
                }
            }
            var lft = new LegalFormType(fenixPohDluznik.Typ.ToString());
            organization.LegalForm = lft;
            
            MappingOrganizationAddresses(organization, fenixAdresa);
            MappingOrganizationBankAccounts(organization, fenixUcet);
        }

        /// <summary>
        /// Mapping data called from OrganizationModel Queue service. 
        /// </summary>
        /// <param name="avaPublishedRecord"></param>
        /// <param name="result"></param>
        /// <param name="edgeEnqueueDataStatus"></param>
        public static void MappingOrganizationModel(AvaPublishedRecord avaPublishedRecord, OrganizationModel result, IOrganizationEdgeEnqueueDataStatus edgeEnqueueDataStatus)
        {
            // A null Id maps both ModelId and RecordId to Guid.Empty instead of throwing.
            avaPublishedRecord.ModelId = result.Id == null ? Guid.Empty : result.Id.ModelId;
            avaPublishedRecord.RecordId = result.Id == null ? Guid.Empty : result.Id.RecordId;
            avaPublishedRecord.ExternalId = result.ExternalId;
            avaPublishedRecord.Jmeno = result.Name;
            // The boolean Deleted is stored as the character flag '1' or '0'.
            avaPublishedRecord.Vymazan = result.Deleted ? '1' : '0';
            // Dates are copied only when set and later than DateTime.MinValue, so an unset date
            // keeps the value already on the record rather than overwriting it.
            if (result.DateOfFoundation != null && result.DateOfFoundation > DateTime.MinValue) avaPublishedRecord.DatumCasZalozeni = result.DateOfFoundation;
            if (result.DateOfTermination != null && result.DateOfTermination > DateTime.MinValue) avaPublishedRecord.DatumCasUkonceni = result.DateOfTermination;

            if (edgeEnqueueDataStatus != null)
            {
                if (!string.IsNullOrEmpty(edgeEnqueueDataStatus.OperationId)) avaPublishedRecord.OperationId = new Guid(edgeEnqueueDataStatus.OperationId);
                if (!string.IsNullOrEmpty(edgeEnqueueDataStatus.QueueItemId)) avaPublishedRecord.QueueItemId = new Guid(edgeEnqueueDataStatus.QueueItemId);
                // Table name and record id are taken only when present (non-empty name, id above
                // zero); otherwise the record's earlier Fenix values remain.
                if (!string.IsNullOrEmpty(edgeEnqueueDataStatus.FenixTableName)) avaPublishedRecord.TableNameFenix = edgeEnqueueDataStatus.FenixTableName;
                if (edgeEnqueueDataStatus.FenixRecordId > 0) avaPublishedRecord.RecordIdFenix = edgeEnqueueDataStatus.FenixRecordId;
            }
        }

        /// <summary>
        /// Mapping Organization Addresses.
        /// </summary>
        /// <param name="organization"></param>
        /// <param name="fenixAdresa"></param>
        private static void MappingOrganizationAddresses(Organization organization, IList<FenixAdresa> fenixAdresa)
        {
            // Any() needs a non-null list; an empty one leaves Addresses unchanged.
            if (fenixAdresa.Any())
            {
                // The existing list is replaced, not merged, so earlier addresses on the
                // organization are dropped.
                organization.Addresses = new List<Address>();

                foreach (var adresa in fenixAdresa)
                {
                    // Street and city are trimmed, the house number is CisOrientacni joined with
                    // its suffix, and the country is fixed to "CZ" whatever the row says. Ulice,
                    // Obec and ZnakCisOrientacni are trimmed without null checks, so they must be
                    // present.
                    var address = new Address
                    {
                        StreetName =
                            adresa.Ulice.Trim().Length == 0 ? string.Empty : adresa.Ulice.Trim(),
                        HouseNumber = adresa.CisOrientacni == null
                            ? string.Empty
                            : adresa.CisOrientacni + (adresa.ZnakCisOrientacni.Trim().Length == 0
                                ? string.Empty
                                : adresa.ZnakCisOrientacni),
                        RegistryNumber = adresa.Cisdom.ToString(),
                        City = adresa.Obec.Trim().Length == 0 ? string.Empty : adresa.Obec.Trim(),
                        PostalCode = adresa.Psc.ToString(),
                        CountryCode = "CZ"

                    };
                    // The suffix is trimmed here as above: CisOrientacni 12 with suffix "a " gives
                    // "12a", and a suffix of "  " gives "12".
                    if (adresa.CisOrientacni != null)
                    {
                        address.HouseNumber = adresa.CisOrientacni + adresa.ZnakCisOrientacni.Trim();
                    }


                    // Each input row yields one address, kept in input order with no
                    // de-duplication.
                    organization.Addresses.Add(address);
                }
            }
        }

        /// <summary>
        /// Mapping Organization Bank Accounts.
        /// </summary>
        /// <param name="organization"></param>
        /// <param name="fenixUcet"></param>
        private static void MappingOrganizationBankAccounts(Organization organization, IList<FenixUcet> fenixUcet)
        {
            // An empty list leaves BankAccounts unchanged, and the existing list is replaced only
            // when rows exist.
            if (fenixUcet.Any())
            {
                // min is the lowest Poradi among active accounts (Stav 1), or 1 when no active
                // account has an order. For example, rows (Poradi 3, Stav 1), (Poradi 2, Stav 0)
                // and (Poradi 5, Stav 1) give min 3, because the inactive row with 2 is ignored.
                var min = fenixUcet.Where(u => u.Poradi != null && u.Stav.Equals(1)).Select(u => u.Poradi.Value).DefaultIfEmpty(1).Min();

                organization.BankAccounts = new List<BankAccount>();

                foreach (var ucet in fenixUcet)
                {
                    // An active account is primary when it has no order or its order equals min,
                    // so several can be primary: ties on min, or any active row with null Poradi.
                    // Inactive rows are never primary. In the example above, only the row with
                    // Poradi 3 is primary.
                    var isPrimary = (ucet.Poradi == null || ucet.Poradi == min) && ucet.Stav.Equals(1);
                    // Spaces are stripped from the numbers, and BBAN is account number, slash,
                    // bank code; a null Ucet1 still yields "/" followed by KodBan.
                    var bankAccount = new BankAccount
                    {
                        IBAN = ucet.UcetZahranici?.Replace(" ", string.Empty),
                        BBAN = ucet.Ucet1?.Replace(" ", string.Empty) + "/" + ucet.KodBan,
                        SWIFT = ucet.Bic?.Replace(" ", string.Empty),
                        TypeId = isPrimary ? "Main.BankAccountType.00000000-0000-0000-0000-000000000000" : "Other.BankAccountType.00000000-0000-0000-0000-000000000000"
                    };
                    // Every row becomes an account, inactive ones included; only the type id tells
                    // them apart.
                    organization.BankAccounts.Add(bankAccount);
                }
            }
        }

        /// <summary>
        /// Mapping data called internally for the document agenda. 
        /// </summary>
        /// <param name="document"></param>
        /// <param name="essDocument"></param>
        /// <param name="essFolder"></param>
        /// <param name="emailUzivatele"></param>
        /// <param name="essFolderSymbol"></param>
        public static void MappingDocument(Document document, EssDokument essDocument, EssSpis essFolder, string emailUzivatele = null, string essFolderSymbol = null)
        {
            // Text fields are wrapped as cs-CZ localized values.
            document.Description = new LocalizedValue<string>(("cs-CZ", essDocument.Popis));
            document.Name = new LocalizedValue<string>(("cs-CZ", essDocument.Nazev));
            document.PublicationDate = essDocument.DatumZalozeni;
            document.ReferenceNumber = essDocument.EssCisloJednaciId;
            document.UserId = essDocument.UzivatelId;
            // A missing FenixDokumentTyp leaves Agenda unchanged.
            if (essDocument.FenixDokumentTyp.HasValue)
            {
                document.Agenda = new DocumentAgenda(essDocument.FenixDokumentTyp.Value);
            }
            // essFolder is dereferenced here only when the document has IdSpis, so the caller must
            // pass a folder in that case; the metadata below reads it null-conditionally.
            if (essDocument.IdSpis.HasValue)
            {
                document.Folder = new Folder()
                {
                    EssFolderId = essFolder.Id.ToString(),
                    Code = essFolder.EssSpisovaZnacka, 
                    Description = new LocalizedValue<string>(("cs-CZ", essFolder.Popis)),
                    Name = new LocalizedValue<string>(("cs-CZ", essFolder.Nazev))
                };
            }
            // A DMS state takes precedence; without one, the state is derived from the reference
            // number and EssHodnotaId.
            if (!string.IsNullOrEmpty(essDocument.DmsState))
            {
                document.DocumentState = new DocumentState(essDocument.DmsState);
            }
            else
            {
                document.DocumentState = new DocumentState(document.ReferenceNumber, essDocument.EssHodnotaId);
            }
            
            // AgendaCode is translated only when FenixUloha is set, and ErmsHolderCode is null
            // unless EssDrzeni is Essl or Issd.
            DocumentMetadata documentMetadata = new DocumentMetadata
                {
                    AgendaCode = essDocument.FenixUloha == null
                        ? null
                        : EssDocumentTypesTranslator.TranslateToCzech(essDocument.FenixUloha.Value),
                    ApplicationCode = "FENIX",
                    DocumentOriginTypeCode = defaultDocumentOriginTypeCode,
                    Author = emailUzivatele,
                    ErmsHolderCode = GetErmsHolderCode(essDocument.EssDrzeni),
                    TypeMetadataValues = new List<DynamicMetadataValueModel>()
                {
                    new DynamicMetadataValueModel
                    {
                        // Every entry is emitted even when its value is null, for example with no
                        // folder or no folder symbol. eSSLState falls back to the name of
                        // sStavDokumentu.nevyrizen when EssStav is null.
                        Code = "eSSLApplicationSourceId",
                        Value = essDocument.EssZdrojId
                    },
                    new DynamicMetadataValueModel
                    {
                        Code = "eSSLSourceId",
                        Value = essDocument.EssHodnotaId
                    },
                    new DynamicMetadataValueModel
                    {
                        Code = "eSSLReferenceNumber",
                        Value = essDocument.EssCisloJednaciId
                    },
                    new DynamicMetadataValueModel()
                    {
                        Code = "eSSLFolderNumber", 
                        Value = essFolder?.EssSpisovaZnacka
                    },
                    new DynamicMetadataValueModel()
                    {
                        Code = "eSSLFolderSymbol", 
                        Value = essFolderSymbol
                    },
                    new DynamicMetadataValueModel
                    {
                        Code = "eSSLState",
                        Value = essDocument.EssStav == null ? sStavDokumentu.nevyrizen.ToString() : essDocument.EssStav.Value.ToString()
                    }
                }
                
            };

            // The metadata is serialized once, after it is fully built, and replaces any previous
            // Metadata string; later changes to documentMetadata would not reach the document.
            document.Metadata = JsonConvert.SerializeObject(documentMetadata);
        }

        /// <summary>
        /// Mapping data called from DocumentModel Queue service.
        /// </summary>
        /// <param name="avaPublishedRecord"></param>
        /// <param name="result"></param>
        /// <param name="edgeEnqueueDataStatus"></param>
        public static void MappingDocumentModel(AvaPublishedRecord avaPublishedRecord, DocumentModel result, IDocumentEdgeEnqueueDataStatus edgeEnqueueDataStatus)
        {
            // A null Id maps both ids to Guid.Empty.
            avaPublishedRecord.ModelId = result.Id == null ? Guid.Empty : result.Id.ModelId;
            avaPublishedRecord.RecordId = result.Id == null ? Guid.Empty : result.Id.RecordId;
            avaPublishedRecord.ExternalId = result.ExternalId;
            // Takes the first cs-CZ entry of the name, or null when there is none; Name itself
            // must be non-null.
            avaPublishedRecord.Jmeno = result.Name.Values
                .Where(item => item.Locale == "cs-CZ")
                .Select(item => item.Value)
                .FirstOrDefault();
            avaPublishedRecord.Vymazan = result.Deleted ? '1' : '0';
            // Only PublicationDate maps to DatumCasZalozeni; DatumCasUkonceni is not touched for
            // documents.
            if (result.PublicationDate != null && result.PublicationDate > DateTime.MinValue) avaPublishedRecord.DatumCasZalozeni = result.PublicationDate;

            if (edgeEnqueueDataStatus != null)
            {
                // Malformed ids throw FormatException here, as in the other model mappers.
                if (!string.IsNullOrEmpty(edgeEnqueueDataStatus.OperationId)) avaPublishedRecord.OperationId = new Guid(edgeEnqueueDataStatus.OperationId);
                if (!string.IsNullOrEmpty(edgeEnqueueDataStatus.QueueItemId)) avaPublishedRecord.QueueItemId = new Guid(edgeEnqueueDataStatus.QueueItemId);
                if (!string.IsNullOrEmpty(edgeEnqueueDataStatus.FenixTableName)) avaPublishedRecord.TableNameFenix = edgeEnqueueDataStatus.FenixTableName;
                if (edgeEnqueueDataStatus.FenixRecordId > 0) avaPublishedRecord.RecordIdFenix = edgeEnqueueDataStatus.FenixRecordId;
            }
        }
        
        /// <summary>
        /// Mapping data called internally for the file agenda. 
        /// </summary>
        /// <param name="file"></param>
        /// <param name="fenixSoubor"></param>
        public static void MappingFile(File file, FenixSoubory fenixSoubor)
        {
            // Name, cs-CZ description and raw content are copied as given.
            file.Name = fenixSoubor.JmenoSouboru;
            file.Description = new LocalizedValue<string>(("cs-CZ", fenixSoubor.Popis));
            file.FileContent = fenixSoubor.Obsah;
        }
        
        /// <summary>
        /// Mapping data called from FileModel Queue service.
        /// </summary>
        /// <param name="avaPublishedRecord"></param>
        /// <param name="result"></param>
        /// <param name="edgeEnqueueDataStatus"></param>
        public static void MappingFileModel(AvaPublishedRecord avaPublishedRecord, FileModel result, IFileEdgeEnqueueDataStatus edgeEnqueueDataStatus)
        {
            avaPublishedRecord.ModelId = result.Id == null ? Guid.Empty : result.Id.ModelId;
            avaPublishedRecord.RecordId = result.Id == null ? Guid.Empty : result.Id.RecordId;
            avaPublishedRecord.ExternalId = result.ExternalId;
            // The name is resolved through Translate with cs-CZ and en-US as the locales passed.
            avaPublishedRecord.Jmeno = result.Name.Translate("cs-CZ", null, "en-US");
            avaPublishedRecord.Vymazan = result.Deleted ? '1' : '0';
            // CreatedOn stands in for the creation date, and only when it is later than
            // DateTime.MinValue.
            if (result.CreatedOn != null && result.CreatedOn > DateTime.MinValue) avaPublishedRecord.DatumCasZalozeni = result.CreatedOn;

            if (edgeEnqueueDataStatus != null)
            {
                if (!string.IsNullOrEmpty(edgeEnqueueDataStatus.OperationId)) avaPublishedRecord.OperationId = new Guid(edgeEnqueueDataStatus.OperationId);
                if (!string.IsNullOrEmpty(edgeEnqueueDataStatus.QueueItemId)) avaPublishedRecord.QueueItemId = new Guid(edgeEnqueueDataStatus.QueueItemId);
                if (!string.IsNullOrEmpty(edgeEnqueueDataStatus.FenixTableName)) avaPublishedRecord.TableNameFenix = edgeEnqueueDataStatus.FenixTableName;
                if (edgeEnqueueDataStatus.FenixRecordId > 0) avaPublishedRecord.RecordIdFenix = edgeEnqueueDataStatus.FenixRecordId;
                // When a status object with a file name is present, this replaces the name taken
                // from the result; without a file name the result's name stays.
                avaPublishedRecord.Jmeno = edgeEnqueueDataStatus.FileName?.Translate("cs-CZ", null, "en-US") ?? avaPublishedRecord.Jmeno;
            }
        }
        
        /// <summary>
        /// Mapping data called internally for the folder (Fenix agenda = SpisovaSluzbaUdalosti) agenda.  
        /// </summary>
        /// <param name="folder"></param>
        /// <param name="essFolder"></param>
        /// <param name="applicationSourceId"></param>
        /// <param name="emailUzivatele"></param>
        /// <param name="essFolderSymbol"></param>
        public static void MappingFolder(Folder folder, EssSpis essFolder, string applicationSourceId, string emailUzivatele = null, string essFolderSymbol = null)
        {
            // Name and description become cs-CZ values; EssFolderId is the text form of the
            // folder's Id.
            folder.Description = new LocalizedValue<string>(("cs-CZ", essFolder.Popis));
            folder.Name = new LocalizedValue<string>(("cs-CZ", essFolder.Nazev));
            folder.Code = essFolder.EssSpisovaZnacka;
            folder.EssFolderId = essFolder.Id.ToString();

            
            // Built like the document metadata, except that the application source id comes from
            // the parameter, there is no reference-number entry, and the folder type code depends
            // on EssHodnotaId.
            var folderMetadata = new FolderMetadata()
            {
                AgendaCode = essFolder.FenixUloha == null
                    ? null
                    : EssDocumentTypesTranslator.TranslateToCzech(essFolder.FenixUloha.Value),
                ApplicationCode = "FENIX",
                FolderTypeCode = !string.IsNullOrEmpty(essFolder.EssHodnotaId) ? defaultFolderTypeCodeWithReferenceNumber : defaultFolderTypeCode,
                Author = emailUzivatele,
                ErmsHolderCode = GetErmsHolderCode(essFolder.EssDrzeni),
                TypeMetadataValues = new List<DynamicMetadataValueModel>()
                {
                    new DynamicMetadataValueModel
                    {
                        // eSSLSourceId carries EssHodnotaId, the same value that selects
                        // FolderTypeCode above.
                        Code = "eSSLApplicationSourceId",
                        Value = applicationSourceId
                    },
                    new DynamicMetadataValueModel
                    {
                        Code = "eSSLSourceId",
                        Value = essFolder.EssHodnotaId
                    },
                    new DynamicMetadataValueModel()
                    {
                        Code = "eSSLFolderNumber", 
                        Value = essFolder?.EssSpisovaZnacka
                    },
                    new DynamicMetadataValueModel()
                    {
                        Code = "eSSLFolderSymbol", 
                        Value = essFolderSymbol
                    },
                    new DynamicMetadataValueModel
                    {
                        Code = "eSSLState",
                        Value = essFolder.EssStav == null ? sStavDokumentu.nevyrizen.ToString() : essFolder.EssStav.Value.ToString()
                    }
                }
            };

            // Serialized last, so every metadata field must be set before this line.
            folder.Metadata = JsonConvert.SerializeObject(folderMetadata);

        }

        /// <summary>
        /// Mapping data called from FolderModel Queue service.
        /// </summary>
        /// <param name="avaPublishedRecord"></param>
        /// <param name="result"></param>
        /// <param name="edgeEnqueueDataStatus"></param>
        public static void MappingFolderModel(AvaPublishedRecord avaPublishedRecord, FolderModel result, IFolderEdgeEnqueueDataStatus edgeEnqueueDataStatus)
        {
            // Same identity, name, deleted and creation-date rules as MappingFileModel, without
            // the file-name override.
            avaPublishedRecord.ModelId = result.Id == null ? Guid.Empty : result.Id.ModelId;
            avaPublishedRecord.RecordId = result.Id == null ? Guid.Empty : result.Id.RecordId;
            avaPublishedRecord.ExternalId = result.ExternalId;
            avaPublishedRecord.Jmeno = result.Name.Translate("cs-CZ", null, "en-US");
            avaPublishedRecord.Vymazan = result.Deleted ? '1' : '0';
            if (result.CreatedOn != null && result.CreatedOn > DateTime.MinValue) avaPublishedRecord.DatumCasZalozeni = result.CreatedOn;

            if (edgeEnqueueDataStatus != null)
            {
                if (!string.IsNullOrEmpty(edgeEnqueueDataStatus.OperationId)) avaPublishedRecord.OperationId = new Guid(edgeEnqueueDataStatus.OperationId);
                if (!string.IsNullOrEmpty(edgeEnqueueDataStatus.QueueItemId)) avaPublishedRecord.QueueItemId = new Guid(edgeEnqueueDataStatus.QueueItemId);
                if (!string.IsNullOrEmpty(edgeEnqueueDataStatus.FenixTableName)) avaPublishedRecord.TableNameFenix = edgeEnqueueDataStatus.FenixTableName;
                if (edgeEnqueueDataStatus.FenixRecordId > 0) avaPublishedRecord.RecordIdFenix = edgeEnqueueDataStatus.FenixRecordId;
            }
        }

        /// <summary>
        /// Metoda pro sestaveni ExternalId ze jednotlivych definovanych casti 'externalEntityId', 'recordIdFenix', 'mandantCode|fenixTable'.
        /// </summary>
        /// <param name="externalEntityId"></param>
        /// <param name="recordIdFenix"></param>
        /// <param name="mandantCode"></param>
        /// <param name="entityId"></param>
        /// <param name="sourceId"></param>
        public static string CreateExternalIdFromIdFenixEntityIDSourceID(string externalEntityId, string recordIdFenix,
            string mandantCode, string entityId, Guid sourceId)
        {
            // Both early exits return this empty string, never a partial id.
            var ret = string.Empty;
            var lstValues = new List<string>();

            // Without a Fenix record id no external id is built.
            if (string.IsNullOrEmpty(recordIdFenix))
            {
                return ret;
            }
            
            // The first part joins entity, record and mandant with "|||", even when some of these
            // are empty.
            lstValues.Add(externalEntityId + "|||" + recordIdFenix + "|||" + mandantCode);

            // A missing entityId returns the empty string even though the first part was already
            // assembled.
            if (string.IsNullOrEmpty(entityId))
            {
                return ret;
            }
               
            lstValues.Add(entityId);
            lstValues.Add(sourceId.ToString());

            // Parts are joined with "."; for example ("X", "15", "M1", "E", g) gives
            // "X|||15|||M1.E." followed by g's text.
            foreach (var value in lstValues)
            {
                if (!string.IsNullOrEmpty(ret))
                {
                    ret += ".";
                }

                ret += value;
            }

            return ret;
        }

        /// <summary>
        /// Metoda pro vraceni Drzitele dokumentu podle hodnoty v poli ESS_Drzeni.
        /// </summary>
        /// <param name="essDrzeni"></param>
        public static string GetErmsHolderCode(EnESSDrzeni? essDrzeni)
        {
            // A null or any other EnESSDrzeni value gives null, which the metadata then carries as
            // an empty holder.
            return essDrzeni switch
            {
                EnESSDrzeni.Essl => "ESSL",
                EnESSDrzeni.Issd => "ISSD",
                _ => null
            };
        }
    }
}
