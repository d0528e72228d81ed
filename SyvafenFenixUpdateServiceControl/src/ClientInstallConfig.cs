/*
 * Maps the client install configuration XML onto objects for XmlSerializer. The root is a
 * ClientInstallConfig element in no namespace. It holds PackageBIN and NewVersion elements that
 * carry their values as attributes, plus wrapped lists of licence IDs and database connections.
 */
namespace Syvafen.Fenix.UpdateServiceControl
{
    using System.Xml.Serialization;

    /// <summary>
    /// The client install configuration (BIN\NET\Syvafen.Fenix.UpdateService.Client.config in the
    /// installation folder): the BIN package, the new version, the licence IDs and the database connections.
    /// </summary>
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [XmlTypeAttribute(AnonymousType = true)]
    [XmlRootAttribute(Namespace = "", IsNullable = false)]
    public class ClientInstallConfig {

        /// <summary>
        /// PackageBIN is a single element whose data sits in its attributes, and a missing element
        /// leaves this property null.
        /// </summary>
        public ClientInstallConfigPackageBIN PackageBIN { get; set; }

        public ClientInstallConfigNewVersion NewVersion { get; set; }

        /// <summary>
        /// XmlArrayItem gives a wrapping &lt;LicenceIDs&gt; element that holds one
        /// &lt;LicenceID&gt; element per entry.
        /// </summary>
        [XmlArrayItemAttribute("LicenceID", IsNullable = false)]
        public string[] LicenceIDs { get; set; }

        [XmlArrayItemAttribute("DBConnect", IsNullable = false)]
        public DBConnect[] DBConnects { get; set; }
    }

    [System.SerializableAttribute()]
    [XmlTypeAttribute(AnonymousType = true)]
    public class ClientInstallConfigPackageBIN {

        [XmlAttributeAttribute()]
        public string link { get; set; }

        /// <summary>
        /// The version and patch number stay as strings here, so any comparison has to parse them
        /// first.
        /// </summary>
        [XmlAttributeAttribute()]
        public string ProductVersion { get; set; }

        [XmlAttributeAttribute()]
        public string PatchNumber { get; set; }
    }

    [System.SerializableAttribute()]
    [XmlTypeAttribute(AnonymousType = true)]
    public class ClientInstallConfigNewVersion {

        /// <summary>
        /// path is kept as plain text, and nothing here checks that the location exists.
        /// </summary>
        [XmlAttributeAttribute()]
        public string path { get; set; }

        [XmlAttributeAttribute()]
        public string ProductVersion { get; set; }

        [XmlAttributeAttribute()]
        public string PatchNumber { get; set; }
    }
}
