/*
 * Represents a document agenda as a code-list item and converts between three encodings of the
 * same nine document kinds: the internal EnDokladTyp enum, a short uppercase code such as
 * INVOICEDOCUMENT, and a long type string. Each constructor resolves its input to the enum first
 * and then fills Code, Name and Description from the static switches, so these stay in step with
 * TypeId. BuildExternalId checks a code against these tables and then composes a pipe-separated
 * identifier from the code, an optional mandant code and an optional source id.
 */
using ALTEVO.Core.Localization;
using ALTEVO.FenixAvaConnector.Contracts.FenixEnums;

namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    public class DocumentAgenda : CodeListItem
    {
        /// <summary>
        /// Leaves every property at its default, including TypeId, so callers must assign them.
        /// </summary>
        public DocumentAgenda() { }

        /// <summary>
        /// Expects the long type string, not the short code; an unknown string makes
        /// GetInternalDocumentType throw ArgumentOutOfRangeException before any property is set.
        /// TypeId keeps the argument exactly as passed.
        /// </summary>
        public DocumentAgenda(string agendaCode)
        {
            var internalDocType = GetInternalDocumentType(agendaCode);
            Code = GetDocumentAgendaCode(internalDocType);
            Name = GetDocumentAgendaName(internalDocType);
            // Description repeats the localized name, which carries only a cs-CZ entry.
            Description = Name;
            TypeId = agendaCode;
        }

        /// <summary>
        /// Derives all four properties from the enum, so TypeId comes from the same table that
        /// GetInternalDocumentType reverses.
        /// </summary>
        public DocumentAgenda(EnDokladTyp enDokladTyp)
        {
            Code = GetDocumentAgendaCode(enDokladTyp);
            Name = GetDocumentAgendaName(enDokladTyp);
            Description = Name;
            TypeId = GetDocumentAgendaType(enDokladTyp);
        }

        #region === základní atributy ===

        /// <summary>
        /// Long type string identifying the agenda, the key that GetInternalDocumentType maps back
        /// to the enum.
        /// </summary>
        public string TypeId { get; set; }

        #endregion

        #region === statické metody ===

        /// <summary>
        /// Enum-to-type-string table. GetInternalDocumentType is its exact inverse, and
        /// GetDocumentAgendaType(string) reaches the same strings from short codes, so a new
        /// document kind must be added to all of these switches together. Values outside the nine
        /// listed throw ArgumentOutOfRangeException.
        /// </summary>
        public static string GetDocumentAgendaType(EnDokladTyp internalDocumentType)
        {
            return internalDocumentType switch
            {
                EnDokladTyp.Obecny => "DocumentAgenda.GeneralDocument.daec035e-2f93-4787-a93e-d43de3829e4d",
                EnDokladTyp.Faktura => "DocumentAgenda.InvoiceDocument.daec035e-2f93-4787-a93e-d43de3829e4d",
                EnDokladTyp.PohledavkaDoklad => "DocumentAgenda.ClaimDocument.daec035e-2f93-4787-a93e-d43de3829e4d",
                EnDokladTyp.Objednavka => "DocumentAgenda.OrderDocument.daec035e-2f93-4787-a93e-d43de3829e4d",
                EnDokladTyp.PokladniDoklad => "DocumentAgenda.CashDocument.daec035e-2f93-4787-a93e-d43de3829e4d",
                EnDokladTyp.BankovniVypis => "DocumentAgenda.BankStatement.daec035e-2f93-4787-a93e-d43de3829e4d",
                EnDokladTyp.UcetniDoklad => "DocumentAgenda.AccDocument.daec035e-2f93-4787-a93e-d43de3829e4d",
                EnDokladTyp.Smlouva => "DocumentAgenda.ContractDocument.daec035e-2f93-4787-a93e-d43de3829e4d",
                EnDokladTyp.Upominka => "DocumentAgenda.ReminderDocument.daec035e-2f93-4787-a93e-d43de3829e4d",
                _ => throw new ArgumentOutOfRangeException(nameof(internalDocumentType), internalDocumentType, null)
            };
        }

        /// <summary>
        /// Returns Czech-only names keyed by cs-CZ for the same nine enum values the other tables
        /// cover.
        /// </summary>
        public static LocalizedValue<string> GetDocumentAgendaName(EnDokladTyp internalDocumentType)
        {
            return internalDocumentType switch
            {
                EnDokladTyp.Obecny => new LocalizedValue<string>(("cs-CZ", "Obecný dokument")),
                EnDokladTyp.Faktura => new LocalizedValue<string>(("cs-CZ", "Faktura")),
                EnDokladTyp.PokladniDoklad => new LocalizedValue<string>(("cs-CZ", "Pokladní doklad")),
                EnDokladTyp.PohledavkaDoklad => new LocalizedValue<string>(("cs-CZ", "Pohledávka doklad")),
                EnDokladTyp.Objednavka => new LocalizedValue<string>(("cs-CZ", "Objednávka")),
                EnDokladTyp.Upominka => new LocalizedValue<string>(("cs-CZ", "Upominka")),
                EnDokladTyp.Smlouva => new LocalizedValue<string>(("cs-CZ", "Smlouva")),
                EnDokladTyp.BankovniVypis => new LocalizedValue<string>(("cs-CZ", "Bankovní výpis")),
                EnDokladTyp.UcetniDoklad => new LocalizedValue<string>(("cs-CZ", "Účetní doklad"))
            };
        }

        /// <summary>
        /// Enum-to-short-code table, for example Faktura gives INVOICEDOCUMENT;
        /// GetDocumentAgendaType(string) turns that code back into the type string.
        /// </summary>
        public static string GetDocumentAgendaCode(EnDokladTyp internalDocumentType)
        {
            return internalDocumentType switch
            {
                EnDokladTyp.Obecny => "GENERALDOCUMENT",
                EnDokladTyp.Faktura => "INVOICEDOCUMENT",
                EnDokladTyp.PohledavkaDoklad => "CLAIMDOCUMENT",
                EnDokladTyp.Objednavka => "ORDERDOCUMENT",
                EnDokladTyp.PokladniDoklad => "CASHDOCUMENT",
                EnDokladTyp.BankovniVypis => "BANKSTATEMENT",
                EnDokladTyp.UcetniDoklad => "ACCDOCUMENT",
                EnDokladTyp.Smlouva => "CONTRACTDOCUMENT",
                EnDokladTyp.Upominka => "REMINDERDOCUMENT",
                _ => throw new ArgumentOutOfRangeException(nameof(internalDocumentType), internalDocumentType, null)
            };
        }

        /// <summary>
        /// Matching is exact and case-sensitive, so a short code such as INVOICEDOCUMENT is not
        /// accepted here and throws.
        /// </summary>
        public static EnDokladTyp GetInternalDocumentType(string documentAgendaType)
        {
            return documentAgendaType switch
            {
                "DocumentAgenda.GeneralDocument.daec035e-2f93-4787-a93e-d43de3829e4d" => EnDokladTyp.Obecny,
                "DocumentAgenda.InvoiceDocument.daec035e-2f93-4787-a93e-d43de3829e4d" => EnDokladTyp.Faktura,
                "DocumentAgenda.ClaimDocument.daec035e-2f93-4787-a93e-d43de3829e4d" => EnDokladTyp.PohledavkaDoklad,
                "DocumentAgenda.OrderDocument.daec035e-2f93-4787-a93e-d43de3829e4d" => EnDokladTyp.Objednavka,
                "DocumentAgenda.CashDocument.daec035e-2f93-4787-a93e-d43de3829e4d" => EnDokladTyp.PokladniDoklad,
                "DocumentAgenda.BankStatement.daec035e-2f93-4787-a93e-d43de3829e4d" => EnDokladTyp.BankovniVypis,
                "DocumentAgenda.AccDocument.daec035e-2f93-4787-a93e-d43de3829e4d" => EnDokladTyp.UcetniDoklad,
                "DocumentAgenda.ContractDocument.daec035e-2f93-4787-a93e-d43de3829e4d" => EnDokladTyp.Smlouva,
                "DocumentAgenda.ReminderDocument.daec035e-2f93-4787-a93e-d43de3829e4d" => EnDokladTyp.Upominka,
                _ => throw new ArgumentOutOfRangeException(nameof(documentAgendaType), documentAgendaType, null)
            };
        }

        /// <summary>
        /// Short-code overload; together with GetInternalDocumentType it lets a code reach the enum
        /// in two steps, as BuildExternalId does.
        /// </summary>
        public static string GetDocumentAgendaType(string documentAgendaCode)
        {
            return documentAgendaCode switch
            {
                "GENERALDOCUMENT" => "DocumentAgenda.GeneralDocument.daec035e-2f93-4787-a93e-d43de3829e4d",
                "INVOICEDOCUMENT" => "DocumentAgenda.InvoiceDocument.daec035e-2f93-4787-a93e-d43de3829e4d",
                "CLAIMDOCUMENT" => "DocumentAgenda.ClaimDocument.daec035e-2f93-4787-a93e-d43de3829e4d",
                "ORDERDOCUMENT" => "DocumentAgenda.OrderDocument.daec035e-2f93-4787-a93e-d43de3829e4d",
                "CASHDOCUMENT" => "DocumentAgenda.CashDocument.daec035e-2f93-4787-a93e-d43de3829e4d",
                "BANKSTATEMENT" => "DocumentAgenda.BankStatement.daec035e-2f93-4787-a93e-d43de3829e4d",
                "ACCDOCUMENT" => "DocumentAgenda.AccDocument.daec035e-2f93-4787-a93e-d43de3829e4d",
                "CONTRACTDOCUMENT" => "DocumentAgenda.ContractDocument.daec035e-2f93-4787-a93e-d43de3829e4d",
                "REMINDERDOCUMENT" => "DocumentAgenda.ReminderDocument.daec035e-2f93-4787-a93e-d43de3829e4d",
                _ => throw new ArgumentOutOfRangeException(nameof(documentAgendaCode), documentAgendaCode, null)
            };
        }

        /// <summary>
        /// For example (INVOICEDOCUMENT, M1, 42) gives
        /// document_agenda_type_fx|||INVOICEDOCUMENT|||M1.DocumentAgenda.42, while
        /// (INVOICEDOCUMENT, empty string, null) gives document_agenda_type_fx|||INVOICEDOCUMENT.
        /// </summary>
        public static string BuildExternalId(string documentAgendaCode, string mandantCode, string? sourceId = null)
        {
            EnDokladTyp enDokladTyp;
            // Checks the first argument: a short code resolves through both lookups; if that
            // throws, the argument is retried as a long type string, and if that also fails, the
            // second ArgumentOutOfRangeException leaves this method and no id is built.
            try
            {
                enDokladTyp = GetInternalDocumentType(GetDocumentAgendaType(documentAgendaCode));
            }
            catch (ArgumentOutOfRangeException)
            {
                enDokladTyp = GetInternalDocumentType(documentAgendaCode);
            }

            // The argument goes into the id exactly as passed, so a long type string accepted by
            // the fallback appears in full rather than as its short code.
            var externalId = "document_agenda_type_fx" + "|||" + documentAgendaCode;

            // Null and empty mandant codes are treated alike and add no segment.
            if (mandantCode != null && mandantCode != string.Empty)
            {
                externalId += "|||" + mandantCode;
            }

            // The source id segment uses the .DocumentAgenda. separator rather than the triple
            // pipe.
            if (!string.IsNullOrEmpty(sourceId))
            {
                externalId += ".DocumentAgenda." + sourceId;
            }
            return externalId;
        }

        #endregion
    }
}
