// Stand-in for the Intuit IPP .NET SDK v3 (service context): members used by this program only.
using System.Collections.Generic;
using Intuit.Ipp.Core.Configuration;
using Intuit.Ipp.Security;

namespace Intuit.Ipp.Core
{
    public enum IntuitServicesType { QBO, IPS, None }

    public class ServiceContext
    {
        public ServiceContext(string realmId, IntuitServicesType serviceType, IRequestValidator requestValidator = null)
            : this(null, realmId, serviceType, requestValidator)
        {
        }

        public ServiceContext(string appToken, string realmId, IntuitServicesType serviceType, IRequestValidator requestValidator = null)
        {
            AppToken = appToken;
            RealmId = realmId;
            ServiceType = serviceType;
            RequestValidator = requestValidator;
            Include = new List<string>();
            // Starts from a default configuration; the SDK's context reads its configuration from
            // the application's settings.
            IppConfiguration = new IppConfiguration();
        }

        public string AppToken { get; private set; }
        public string RealmId { get; private set; }
        public IntuitServicesType ServiceType { get; private set; }
        public IRequestValidator RequestValidator { get; private set; }
        public List<string> Include { get; set; }
        public IppConfiguration IppConfiguration { get; set; }
    }
}
