// Stand-in for WSE 3.0 (Microsoft.Web.Services3), which no registry here serves: only the base
// class that the generated ...Wse clients derive from. It sends plain SOAP through
// SoapHttpClientProtocol; MTOM encoding is left out, and RequireMtom is only kept.
namespace Microsoft.Web.Services3
{
    public class WebServicesClientProtocol : System.Web.Services.Protocols.SoapHttpClientProtocol
    {
        public bool RequireMtom { get; set; }
    }
}
