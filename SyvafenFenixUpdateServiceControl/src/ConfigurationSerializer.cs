/*
 * Reads and writes ClientInstallConfig as XML with XmlSerializer, opening the file exclusively in
 * both directions. If the file is missing on read, a new default ClientInstallConfig is returned
 * instead of an exception being thrown.
 */
namespace Syvafen.Fenix.UpdateServiceControl
{
    using System.IO;
    using System.Xml.Serialization;
    using System.Xml;

    /// <summary>
    /// Summary description for ConfigurationSerializer.
    /// </summary>
    internal sealed class ConfigurationSerializer
    {
        private ConfigurationSerializer()
        {
        }

        private static int BufferSize { get { return 4096; } }

        internal static ClientInstallConfig GetClientInstallConfiguration(string filePath)
        {
            if( !System.IO.File.Exists(filePath) )
            {
                return new ClientInstallConfig();
            }

            var serializer = new XmlSerializer(typeof(ClientInstallConfig));
            using (var fs = new FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.None, BufferSize, FileOptions.SequentialScan))
            {
                XmlReader reader = XmlReader.Create(fs);
                return (ClientInstallConfig)serializer.Deserialize(reader);
            }
        }
        internal static void SetClientInstallConfiguration(string filePath, ClientInstallConfig appSettings)
        {
            var ns = new XmlSerializerNamespaces();
            // Mapping an empty prefix to the empty namespace stops the serializer from writing its
            // default xsi and xsd namespace declarations on the root element.
            ns.Add("", "");
           
            var serializer = new XmlSerializer(typeof(ClientInstallConfig));
            // FileMode.Create truncates any existing file, so the whole configuration is
            // rewritten.
            using (var fs = new FileStream(filePath, FileMode.Create, FileAccess.Write, FileShare.None, BufferSize, FileOptions.WriteThrough))
            {
                var settings = new System.Xml.XmlWriterSettings();
                settings.Indent = true;
                settings.NewLineOnAttributes = true;
                var xw = XmlWriter.Create(fs, settings);

                serializer.Serialize(xw, appSettings, ns);
            }
        }
    }
} // namespace end
