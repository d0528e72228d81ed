/*
 * SOAP response message with a single body member, Name, in the same wrapper namespace as the
 * request.
 */
using System.ServiceModel;
#nullable disable

namespace SYTANIA.IntegratorESSL.Contracts.Soap
{
    [MessageContract(WrapperNamespace = "http://www.mvcr.cz/nsesss/2024/api")]
    public class TestEntityResponse
    {
        [MessageBodyMember]
        public string Name { get; set; }
    }
}
