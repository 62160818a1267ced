// Stand-in for the Intuit IPP .NET SDK v3 (query service): members used by this program only.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using Intuit.Ipp.Core;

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

        public ReadOnlyCollection<T> ExecuteIdsQuery(string idsQuery, QueryOperationType queryOperationType = QueryOperationType.query)
        {
            throw new NotImplementedException();
        }

        public IEnumerator<T> GetEnumerator()
        {
            throw new NotImplementedException();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }
}
