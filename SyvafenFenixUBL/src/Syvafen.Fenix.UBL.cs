/*
 * Reads, writes and schema-validates UBL 2 invoice, credit note and debit note XML files. File
 * names first go through fullFileName, which swaps a mapped network drive letter for the remote
 * path stored in the current user's registry. GetXSDType loads a document and picks its kind from
 * the root element's namespace. GetClassType uses that kind to choose the XmlSerializer type for
 * reading, while CreateClassType takes the kind from its caller for writing. Validate streams the
 * file through a validating reader while a static event handler collects warnings and errors into
 * the shared static result _res.
 */
namespace Syvafen.Fenix.UBL
{
    using Microsoft.Win32;
    using System;
    using System.IO;
    using System.Text;
    using System.Xml;
    using System.Xml.Schema;
    using System.Xml.Serialization;

    public class CUBL
    {
        /// <summary>
        /// The one result object that both Validate and fileXmlSettingsValidationEventHandler write
        /// to; Validate replaces it at the start of each call, so the handler's messages land in
        /// the result that call returns.
        /// </summary>
        private static CResult _res;

        /// <summary>
        /// Returns Ok with aObject set to the deserialized document only for the three recognised
        /// kinds; an unrecognised root namespace leaves the state Undefined, aType NonType and
        /// aObject a bare object.
        /// </summary>
        public static CResult GetClassType(string aFileName, out EnUBLXsdType aType, out object aObject)
        {
            CResult result = new CResult();
            result.State = CEnResultState.Undefined;
            aObject = new object();
            aType = EnUBLXsdType.NonType;
            string fileName = aFileName;
            try
            {
                // A missing file or malformed XML surfaces as an exception from GetXSDType, so it
                // ends in the catch below rather than returning NonType.
                fileName = fullFileName(aFileName);
                aType = GetXSDType(fileName);
                if (aType != EnUBLXsdType.NonType)
                {
                    // The name is resolved again inside GetXSDType, which is harmless because an
                    // already resolved name no longer starts with the mapped drive letter.
                    using (FileStream fs = new FileStream(fileName, FileMode.Open, FileAccess.Read))
                    {
                        switch (aType)
                        {
                            case EnUBLXsdType.InvoiceType:
                            {
                                XmlSerializer xmlSerialize = new XmlSerializer(typeof(InvoiceType));
                                InvoiceType invoice = (InvoiceType) xmlSerialize.Deserialize(fs);
                                aObject = invoice;
                                result.State = CEnResultState.Ok;
                                break;
                            }
                            case EnUBLXsdType.CreditNoteType:
                            {
                                XmlSerializer xmlSerializeCreditNote = new XmlSerializer(typeof(CreditNoteType));
                                CreditNoteType creditNote = (CreditNoteType) xmlSerializeCreditNote.Deserialize(fs);
                                aObject = creditNote;
                                result.State = CEnResultState.Ok;
                                break;
                            }
                            case EnUBLXsdType.DebitNoteType:
                            {
                                XmlSerializer xmlSerializeDebitNote = new XmlSerializer(typeof(DebitNoteType));
                                DebitNoteType debitNote = (DebitNoteType) xmlSerializeDebitNote.Deserialize(fs);
                                aObject = debitNote;
                                result.State = CEnResultState.Ok;
                                break;
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Any failure, including deserialization errors for content that does not match
                // the chosen class, becomes UnspeciffiedError with the exception text appended.
                result.State = CEnResultState.UnspeciffiedError;
                result.Message = "Deserializace souboru" + aFileName + " se nezdařila. Popis chyby: " + ex.Message;
            }
            return result;
        }

        /// <summary>
        /// Writes aObject as the UBL document of kind aType; NonType writes nothing and returns
        /// Undefined, and the caller must pass an object of the class matching aType.
        /// </summary>
        public static CResult CreateClassType(string aFileName, EnUBLXsdType aType, object aObject)
        {
            CResult result = new CResult {
                State = CEnResultState.Undefined
            };
            string fileName = aFileName;
            try
            {
                if (aType != EnUBLXsdType.NonType)
                {
                    fileName = fullFileName(aFileName);
                    if (File.Exists(fileName))
                    {
                        // Any previous file is removed before writing, so a failure later in this
                        // method does not leave the old content in place.
                        File.Delete(fileName);
                    }
                    using (FileStream fs = new FileStream(fileName, FileMode.Create))
                    {
                        using (XmlTextWriter writer = new XmlTextWriter(fs, Encoding.UTF8))
                        {
                            XmlSerializerNamespaces xmlNamespacesUbl = new XmlSerializerNamespaces();
                            // Registering the cac and cbc prefixes makes the output use these
                            // prefixes for the common aggregate and basic component namespaces
                            // instead of generated ones.
                            xmlNamespacesUbl.Add("cac", "urn:oasis:names:specification:ubl:schema:xsd:CommonAggregateComponents-2");
                            xmlNamespacesUbl.Add("cbc", "urn:oasis:names:specification:ubl:schema:xsd:CommonBasicComponents-2");
                            switch (aType)
                            {
                                case EnUBLXsdType.InvoiceType:
                                {
                                    XmlSerializer xmlSerialize = new XmlSerializer(typeof(InvoiceType));
                                    // A mismatched aObject throws InvalidCastException here, after
                                    // the file has already been created, so an empty file remains
                                    // and the catch reports the error.
                                    InvoiceType invoice = (InvoiceType) aObject;
                                    xmlSerialize.Serialize(writer, invoice, xmlNamespacesUbl);
                                    result.State = CEnResultState.Ok;
                                    break;
                                }
                                case EnUBLXsdType.CreditNoteType:
                                {
                                    XmlSerializer xmlSerializeCreditNote = new XmlSerializer(typeof(CreditNoteType));
                                    CreditNoteType creditNote = (CreditNoteType) aObject;
                                    xmlSerializeCreditNote.Serialize(writer, creditNote, xmlNamespacesUbl);
                                    result.State = CEnResultState.Ok;
                                    break;
                                }
                                case EnUBLXsdType.DebitNoteType:
                                {
                                    XmlSerializer xmlSerializeDebitNote = new XmlSerializer(typeof(DebitNoteType));
                                    DebitNoteType debitNote = (DebitNoteType) aObject;
                                    xmlSerializeDebitNote.Serialize(writer, debitNote, xmlNamespacesUbl);
                                    result.State = CEnResultState.Ok;
                                    break;
                                }
                            }
                        }
                    }
                }
            }
            catch(Exception ex)
            {
                result.State = CEnResultState.UnspeciffiedError;
                result.Message = "Serializace do souboru" + aFileName + " se nezdařila. Popis chyby: " + ex.Message;
            }
            return result;
        }

        /// <summary>
        /// Only recognised document kinds are validated. The final state is Ok, Warning or
        /// ValidationError, and the message lists every reported issue.
        /// </summary>
        public static CResult Validate(string aFileNameXml, string aFileNameXsd)
        {
            _res = new CResult();
            _res.State = CEnResultState.Undefined;
            EnUBLXsdType aDocType;
            string fileNameXml = fullFileName(aFileNameXml);
            string fileNameXsd = fullFileName(aFileNameXsd);
            // This call sits outside the try, so a missing file or unparsable XML throws from
            // Validate itself. The not-found message at the end is therefore reached only for an
            // unrecognised root namespace.
            aDocType = GetXSDType(fileNameXml);
            if (aDocType != EnUBLXsdType.NonType)
            {
                try
                {
                    string pathXsdCommon = getPathXsdCommon(fileNameXsd);
                    XmlReaderSettings fileXmlSettings = new XmlReaderSettings();
                    // A null target namespace tells the schema set to take the namespace declared
                    // in the XSD file itself.
                    fileXmlSettings.Schemas.Add(null, fileNameXsd);
                    fileXmlSettings.ValidationType = ValidationType.Schema;
                    fileXmlSettings.ValidationEventHandler += new ValidationEventHandler(fileXmlSettingsValidationEventHandler);
                    using (XmlReader fileXml = XmlReader.Create(fileNameXml, fileXmlSettings))
                    {
                        if (fileXml != null)
                        {
                            // Reading to the end is what drives validation; each problem is
                            // reported to the handler instead of stopping the loop, because a
                            // handler is attached.
                            while (fileXml.Read())
                            {
                            }
                        }
                    }
                }
                catch (Exception ex)
                {
                    _res.State = CEnResultState.ValidationError;
                    // Exceptions such as schema load failures or XML syntax errors are appended
                    // without a line break, directly after any earlier handler messages.
                    _res.Message = _res.Message + "Chyba: " + ex.Message;
                }
                // Undefined with an empty message means no event and no exception occurred. A run
                // with only warnings stays Warning.
                if ((_res.State == CEnResultState.Undefined) && (_res.Message == string.Empty))
                {
                    _res.State = CEnResultState.Ok;
                }
                return _res;
            }
            _res.State = CEnResultState.UnspeciffiedError;
            _res.Message = "Soubor " + fileNameXml + " nebyl nalezen nebo se nepodařilo rozpoznat typ xsd.";
            return _res;
        }

        /// <summary>
        /// For example, a root namespace of urn:oasis:names:specification:ubl:schema:xsd:Invoice-2
        /// contains the Invoice fragment after position 0 and yields InvoiceType. A root without a
        /// namespace gives an empty URI, so every IndexOf returns -1 and the result is NonType.
        /// </summary>
        public static EnUBLXsdType GetXSDType(string aFileName)
        {
            XmlDocument fileXml = new XmlDocument();
            EnUBLXsdType aType = EnUBLXsdType.NonType;
            fileXml.PreserveWhitespace = true;
            string fileNameXml = aFileName;
            try
            {
                fileNameXml = fullFileName(aFileName);
                fileXml.Load(fileNameXml);
                string uri = string.Empty;
                uri = fileXml.DocumentElement.NamespaceURI;
                if (uri.IndexOf("schema:xsd:Invoice-2") > 0)
                {
                    aType = EnUBLXsdType.InvoiceType;
                }
                else if (uri.IndexOf("schema:xsd:CreditNote-2") > 0)
                {
                    aType = EnUBLXsdType.CreditNoteType;
                }
                else if (uri.IndexOf("schema:xsd:DebitNote-2") > 0)
                {
                    aType = EnUBLXsdType.DebitNoteType;
                }
            }
            catch (FileNotFoundException)
            {
                // Only FileNotFoundException is rethrown with a localised message. Other load
                // errors, such as XmlException, propagate unchanged.
                throw new FileNotFoundException("Soubor " + fileNameXml + " nebyl nalezen nebo se nepodařilo rozpoznat typ xsd.");
            }
            return aType;
        }

        /// <summary>
        /// Errors always force ValidationError, and warnings never downgrade it. A warning followed
        /// by an error, in either order, ends as ValidationError with both texts joined by a
        /// newline.
        /// </summary>
        private static void fileXmlSettingsValidationEventHandler(object sender, ValidationEventArgs e)
        {
            if (e.Severity == XmlSeverityType.Warning)
            {
                if (_res.State != CEnResultState.ValidationError)
                {
                    _res.State = CEnResultState.Warning;
                }
                if (_res.Message != string.Empty)
                {
                    _res.Message = _res.Message + "\n";
                }
                _res.Message = _res.Message + "Varování: " + e.Message;
            }
            else if (e.Severity == XmlSeverityType.Error)
            {
                _res.State = CEnResultState.ValidationError;
                if (_res.Message != string.Empty)
                {
                    _res.Message = _res.Message + "\n";
                }
                _res.Message = _res.Message + "Chyba: " + e.Message;
            }
        }

        private static string getPathXsdCommon(string aFileNameXsd)
        {
            int posSlash;
            string pathXsdCommon = string.Empty;
            string pathXsdMain = Path.GetDirectoryName(aFileNameXsd);
            if (pathXsdMain != string.Empty)
            {
                pathXsdCommon = pathXsdMain;
                string fileNameXsdCommon = Path.Combine(pathXsdMain, "UBL-CommonBasicComponents-2.1.xsd");
                if (File.Exists(fileNameXsdCommon))
                {
                    return pathXsdCommon;
                }
                fileNameXsdCommon = Path.Combine(pathXsdMain, "common", "UBL-CommonBasicComponents-2.1.xsd");
                if (File.Exists(fileNameXsdCommon))
                {
                    pathXsdCommon = Path.GetDirectoryName(fileNameXsdCommon);
                    return pathXsdCommon;
                }
                // Only a backslash is recognised as the separator, and a result of 0 or -1 skips
                // the parent-folder search.
                posSlash = pathXsdCommon.LastIndexOf(@"\");
                if (posSlash > 0)
                {
                    pathXsdMain = pathXsdCommon.Substring(0, posSlash);
                    fileNameXsdCommon = Path.Combine(pathXsdMain, "common", "UBL-CommonBasicComponents-2.1.xsd");
                    if (File.Exists(fileNameXsdCommon))
                    {
                        pathXsdCommon = Path.GetDirectoryName(fileNameXsdCommon);
                        return pathXsdCommon;
                    }
                }
            }
            return pathXsdCommon;
        }

        /// <summary>
        /// Names that are empty, relative or not on a drive letter come back unchanged, as does any
        /// name when lookup or conversion throws.
        /// </summary>
        private static string fullFileName(string aFileName)
        {
            string fn = aFileName;
            try
            {
                if (aFileName != string.Empty)
                {
                    string filename = Path.GetFileName(aFileName);
                    string filepath = Path.GetFullPath(aFileName);
                    // A colon at index 1 means the full path starts with a drive letter such as
                    // Z:.
                    int pos = filepath.IndexOf(@":");
                    if (pos == 1)
                    {
                        string hd = filepath.Substring(0, 1);
                        string netReg = @"HKEY_CURRENT_USER\Network\" + hd;
                        // The drive letter itself is the default value, so a missing RemotePath
                        // value compares equal to hd below. A missing key makes GetValue return
                        // null, and neither case changes the name.
                        string netDisk = (string) Microsoft.Win32.Registry.GetValue(netReg, "RemotePath", hd);
                        if ((netDisk != null) && (netDisk != hd))
                        {
                            string disk = hd + ":";
                            // The substitution is made in the caller's original text, not the full
                            // path. For example, Z:\data\f.xml with RemotePath \\srv\share becomes
                            // \\srv\share\data\f.xml, while a relative name with no Z: in it stays
                            // as given.
                            fn = aFileName.Replace(disk, netDisk);
                        }
                    }
                }
            }
            catch (Exception)
            {
                fn = aFileName;
            }
            return fn;
        }
    }
}
