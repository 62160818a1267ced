// Stand-in for the Intuit IPP .NET SDK v3 (configuration settings): members used by this program only.
namespace Intuit.Ipp.Core.Configuration
{
    public enum SerializationFormat { Xml, Json, Custom }

    public class IppConfiguration
    {
        public IppConfiguration()
        {
            Logger = new Logger();
            Message = new Message();
        }

        public Logger Logger { get; set; }
        public Message Message { get; set; }
    }

    public class Logger
    {
        public Logger()
        {
            RequestLog = new RequestLog();
        }

        public RequestLog RequestLog { get; set; }
    }

    public class RequestLog
    {
        public bool EnableRequestResponseLogging { get; set; }
        public string ServiceRequestLoggingLocation { get; set; }
    }

    public class Message
    {
        public Message()
        {
            Request = new Request();
            Response = new Response();
        }

        public Request Request { get; set; }
        public Response Response { get; set; }
    }

    public class IRequestResponse
    {
        public SerializationFormat SerializationFormat { get; set; }
    }

    public class Request : IRequestResponse
    {
    }

    public class Response : IRequestResponse
    {
    }
}
