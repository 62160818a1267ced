// Stand-in for the Intuit IPP .NET SDK v3 (service exceptions): members used by this program only.
using System.Collections.Generic;
using System.Collections.ObjectModel;

namespace Intuit.Ipp.Exception
{
    public class IdsError : System.Exception
    {
        public IdsError(string message, string errorCode, string detail)
            : base(message)
        {
            ErrorCode = errorCode;
            Detail = detail;
        }

        public string ErrorCode { get; private set; }
        public string Detail { get; private set; }
    }

    public class IdsException : System.Exception
    {
        public IdsException(string message)
            : this(message, new List<IdsError>())
        {
        }

        public IdsException(string message, System.Exception innerException)
            : base(message, innerException)
        {
            InnerExceptions = new ReadOnlyCollection<IdsError>(new List<IdsError>());
        }

        public IdsException(string message, IList<IdsError> innerExceptions)
            : base(message)
        {
            InnerExceptions = new ReadOnlyCollection<IdsError>(innerExceptions);
        }

        public ReadOnlyCollection<IdsError> InnerExceptions { get; private set; }
    }
}
