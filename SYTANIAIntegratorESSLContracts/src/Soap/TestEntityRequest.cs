/*
 * SOAP request message with a single body member, Id, wrapped in the namespace given on the
 * attribute.
 */
using System.ServiceModel;
#nullable disable

namespace SYTANIA.IntegratorESSL.Contracts.Soap
{
    [MessageContract(WrapperNamespace = "http://www.mvcr.cz/nsesss/2024/api")]
    public class TestEntityRequest
    {
        [MessageBodyMember]
        public string Id { get; set; }
    }
}
