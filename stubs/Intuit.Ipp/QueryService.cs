// Stand-in for the Intuit IPP .NET SDK v3 (query service): members used by this program only.
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using Intuit.Ipp.Core;
using Intuit.Ipp.Store;

namespace Intuit.Ipp.QueryFilter
{
    public enum QueryOperationType { query, report, changedata }

    public class QueryService<T> : IEnumerable<T>
    {
        public QueryService(ServiceContext serviceContext)
        {
            ServiceContext = serviceContext;
        }

        public ServiceContext ServiceContext { get; private set; }

        /// <summary>
        /// Ignores the operation type and queries the local realm file; the SDK sends the query to
        /// the service.
        /// </summary>
        public ReadOnlyCollection<T> ExecuteIdsQuery(string idsQuery, QueryOperationType queryOperationType = QueryOperationType.query)
        {
            return new ReadOnlyCollection<T>(RealmStore.Open(ServiceContext).Query(idsQuery).OfType<T>().ToList());
        }

        public IEnumerator<T> GetEnumerator()
        {
            return RealmStore.Open(ServiceContext).FindAll(typeof(T)).OfType<T>().GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }
}
