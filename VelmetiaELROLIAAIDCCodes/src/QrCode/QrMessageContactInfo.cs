/*
 * Produces the text a QR code carries for one contact, as a vCard 2.1 block or one of two MECARD
 * strings, chosen by ContactFormat. QrContent sends each call to one builder per layout, and every
 * call rebuilds the string from the current property values, so nothing is cached. Free-text
 * fields go through the inherited RemoveChars, which drops commas, semicolons, colons and line
 * breaks because the layouts use them as separators. Phone numbers go through KeepOnlyChars, which
 * keeps digits only. The MECARD builders skip empty fields, whereas the vCard builder always
 * writes its name, address, phone and email lines.
 */
using System;

namespace Velmetia.ELROLIA.AIDCCodes.QrCode
{
    /// <summary>
    /// Informace o kontaktu, do kterého je nutné vytvořit nový záznam
    /// </summary>
    public class QrMessageContactInfo : QrMessage, IQrMessageFormats
    {
        /// <summary>
        /// Konstruktor
        /// </summary>
        public QrMessageContactInfo()
        {
            // A new instance therefore yields the second MECARD layout until ContactFormat is set.
            this.ContactFormat = QrMessageContactFormat.Mecard2;
        }

        /// <summary>
        /// Formát kontaktu
        /// </summary>
        public QrMessageContactFormat ContactFormat { get; set; }

        /// <summary>
        /// Jméno
        /// </summary>
        public string FirstName { get; set; }
        /// <summary>
        /// Příjmení
        /// </summary>
        public string LastName { get; set; }
        /// <summary>
        /// Adresa, řádek 1
        /// </summary>
        public string AddressLine1 { get; set; }
        /// <summary>
        /// Adresa, řádek 2
        /// </summary>
        public string AddressLine2 { get; set; }
        /// <summary>
        /// Město
        /// </summary>
        public string City { get; set; }
        /// <summary>
        /// PSČ
        /// </summary>
        public string PostCode { get; set; }
        /// <summary>
        /// Telefonní číslo primární, obsahuje jen číslice (ostatní znaky jsou ignorovány).
        /// </summary>
        public string PhoneNumber1 { get; set; }
        /// <summary>
        /// Telefonní číslo sekundární, obsahuje jen číslice (ostatní znaky jsou ignorovány).
        /// </summary>
        public string PhoneNumber2 { get; set; }
        /// <summary>
        /// Telefonní číslo třetí, obsahuje jen číslice (ostatní znaky jsou ignorovány).
        /// </summary>
        public string PhoneNumber3 { get; set; }
        /// <summary>
        /// eMail hlavní
        /// </summary>
        public string EMail { get; set; }

        public override string QrContent
        {
            get
            {
                // Any ContactFormat value not matched below, such as an integer cast to the enum,
                // also falls back to the second MECARD layout.
                switch (this.ContactFormat)
                {
                    case QrMessageContactFormat.VCard2:
                        return this.GetVCard2();
                    case QrMessageContactFormat.Mecard1:
                        return this.GetMecard1();
                    case QrMessageContactFormat.Mecard2:
                        return this.GetMecard2();
                    default:
                        return this.GetMecard2();
                }
            }
        }


        /// <summary>
        /// Vrací obsah jako VCard2
        /// </summary>
        /// <returns></returns>
        protected string GetVCard2()
        {
            // Environment.NewLine is CR LF on Windows and LF elsewhere, so the same contact can
            // produce different QR text on different platforms.
            string crlf = System.Environment.NewLine;

            string content = "BEGIN:VCARD" + crlf +
                             "VERSION:2.1" + crlf;

            //  Jméno se používá, i když jsou pole prázdná
            content += @"N:";
            if (!string.IsNullOrEmpty(this.LastName)) content += RemoveChars(this.LastName, ",;:\r\n");
            // Semicolons are stripped from both names, so this semicolon is the only boundary
            // between them; for example, "Novak" and "Jan" give "N:Novak;Jan".
            content += @";";
            if (!string.IsNullOrEmpty(this.FirstName)) content += RemoveChars(this.FirstName, ",;:\r\n");
            content += crlf;

            content += @"ADR:";
            // Each present address part gets a leading colon, the parts are joined by commas, and
            // ",ST" comes before the postcode. For example, AddressLine1 "Main 1", City "Brno" and
            // PostCode "602 00" give "ADR::Main 1,,:Brno,ST:60200", because only the postcode's
            // digits are kept.
            if (!string.IsNullOrEmpty(this.AddressLine1)) content += @":" + RemoveChars(this.AddressLine1, ",;:\r\n");
            content += @",";
            if (!string.IsNullOrEmpty(this.AddressLine2)) content += @":" + RemoveChars(this.AddressLine2, ",;:\r\n");
            content += @",";
            if (!string.IsNullOrEmpty(this.City)) content += @":" + RemoveChars(this.City, ",;:\r\n");
            content += @",ST";
            if (!string.IsNullOrEmpty(this.PostCode)) content += @":" + KeepOnlyChars(this.PostCode, "0123456789");
            content += crlf;

            // Only PhoneNumber1 goes into the vCard; the other two numbers are ignored here, and
            // "TEL:+" is written even when the number is empty.
            content += @"TEL:+";
            if (!string.IsNullOrEmpty(this.PhoneNumber1)) content += KeepOnlyChars(this.PhoneNumber1, "0123456789");
            content += crlf;

            content += @"EMAIL:";
            if (!string.IsNullOrEmpty(this.EMail)) content += RemoveChars(this.EMail, ",;:\r\n");

            // The block ends without a trailing line break.
            content += crlf + "END:VCARD";
            return content;
        }

        /// <summary>
        /// Vrací obsah jako MeCard první verze 
        /// </summary>
        /// <returns></returns>
        protected string GetMecard1()
        {
            string content = "MECARD:";

            bool useLastAndFirstName = !string.IsNullOrEmpty(this.LastName);
            bool useFirstAndLastName = !string.IsNullOrEmpty(this.FirstName);
            // The name becomes "N:Last,First;" when both are set, otherwise whichever one is set;
            // with neither, no N field is written.
            if (useLastAndFirstName && useFirstAndLastName)
                content += "N:" + RemoveChars(this.LastName, ",;:\r\n") + "," + RemoveChars(this.FirstName, ",;:\r\n") + @";";
            else if (useLastAndFirstName)
                content += "N:" + RemoveChars(this.LastName, ",;:\r\n") + @";";
            else if (useFirstAndLastName)
                content += "N:" + RemoveChars(this.FirstName, ",;:\r\n") + @";";

            bool useAddressLine1 = !string.IsNullOrEmpty(this.AddressLine1);
            bool useAddressLine2 = !string.IsNullOrEmpty(this.AddressLine2);
            bool useCity = !string.IsNullOrEmpty(this.City);
            bool usePostCode = !string.IsNullOrEmpty(this.PostCode);
            if (useAddressLine1 || useAddressLine2 || useCity || usePostCode)
            {
                // This layout always emits two leading empty fields and a comma after each of the
                // four parts, so absent parts remain as empty slots; for example, only City "Brno"
                // gives "ADR:,,,,Brno,,;". The postcode here is only stripped of separators, not
                // reduced to digits.
                content +=
                      "ADR:,,"
                    + (useAddressLine1 ? RemoveChars(this.AddressLine1, ",;:\r\n") : "") + ","
                    + (useAddressLine2 ? RemoveChars(this.AddressLine2, ",;:\r\n") : "") + ","
                    + (useCity ? RemoveChars(this.City, ",;:\r\n") : "") + ","
                    + (usePostCode ? RemoveChars(this.PostCode, ",;:\r\n") : "") + ",;";
            }

            // Each non-empty phone adds its own TEL field with a "+" prefix; a number containing
            // no digits still yields "TEL:+;".
            if (!string.IsNullOrEmpty(this.PhoneNumber1)) content += "TEL:+" + KeepOnlyChars(this.PhoneNumber1, "0123456789") + ";";
            if (!string.IsNullOrEmpty(this.PhoneNumber2)) content += "TEL:+" + KeepOnlyChars(this.PhoneNumber2, "0123456789") + ";";
            if (!string.IsNullOrEmpty(this.PhoneNumber3)) content += "TEL:+" + KeepOnlyChars(this.PhoneNumber3, "0123456789") + ";";
            if (!string.IsNullOrEmpty(this.EMail)) content += "EMAIL:" + RemoveChars(this.EMail, ",;:\r\n") + ";";

            return content;
        }

        /// <summary>
        /// Vrací obsah jako MeCard druhé verze (aktuální)
        /// </summary>
        /// <returns></returns>
        protected string GetMecard2()
        {
            string content = "MECARD:";

            bool useLastAndFirstName = !string.IsNullOrEmpty(this.LastName);
            bool useFirstAndLastName = !string.IsNullOrEmpty(this.FirstName);
            if (useLastAndFirstName && useFirstAndLastName)
                content += "N:" + RemoveChars(this.LastName, ",;:\r\n") + "," + RemoveChars(this.FirstName, ",;:\r\n") + @";";
            else if (useLastAndFirstName)
                content += "N:" + RemoveChars(this.LastName, ",;:\r\n") + @";";
            else if (useFirstAndLastName)
                content += "N:" + RemoveChars(this.FirstName, ",;:\r\n") + @";";

            bool useAddressLine1 = !string.IsNullOrEmpty(this.AddressLine1);
            bool useAddressLine2 = !string.IsNullOrEmpty(this.AddressLine2);
            bool useCity = !string.IsNullOrEmpty(this.City);
            bool usePostCode = !string.IsNullOrEmpty(this.PostCode);
            if (useAddressLine1 || useAddressLine2 || useCity || usePostCode)
            {
                // Unlike the first layout, only present parts are written, each followed by a
                // comma, with no empty slots. For example, only City "Brno" gives "ADR:Brno,;".
                content +=
                      "ADR:"
                    + (useAddressLine1 ? RemoveChars(this.AddressLine1, ",;:\r\n") + "," : "")
                    + (useAddressLine2 ? RemoveChars(this.AddressLine2, ",;:\r\n") + "," : "")
                    + (useCity ? RemoveChars(this.City, ",;:\r\n") + "," : "")
                    + (usePostCode ? RemoveChars(this.PostCode, ",;:\r\n") + "," : "")
                    + ";";
            }

            // Phones are written as bare digits without "+", so PhoneNumber1 "+420 123" gives
            // "TEL:420123;".
            if (!string.IsNullOrEmpty(this.PhoneNumber1)) content += "TEL:" + KeepOnlyChars(this.PhoneNumber1, "0123456789") + ";";
            if (!string.IsNullOrEmpty(this.PhoneNumber2)) content += "TEL:" + KeepOnlyChars(this.PhoneNumber2, "0123456789") + ";";
            if (!string.IsNullOrEmpty(this.PhoneNumber3)) content += "TEL:" + KeepOnlyChars(this.PhoneNumber3, "0123456789") + ";";
            if (!string.IsNullOrEmpty(this.EMail)) content += "EMAIL:" + RemoveChars(this.EMail, ",;:\r\n") + ";";

            return content;
        }
    }
}
