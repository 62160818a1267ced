// Stand-in for the Intuit IPP .NET SDK v3 (data service): members used by this program only.
using System;
using Intuit.Ipp.Core;
using Intuit.Ipp.Data;

namespace Intuit.Ipp.DataService
{
    public class DataService
    {
        public DataService(ServiceContext serviceContext)
        {
            ServiceContext = serviceContext;
        }

        public ServiceContext ServiceContext { get; private set; }

        public T Add<T>(T entity) where T : IEntity
        {
            throw new NotImplementedException();
        }

        public T Update<T>(T entity) where T : IEntity
        {
            throw new NotImplementedException();
        }

        public T Delete<T>(T entity) where T : IEntity
        {
            throw new NotImplementedException();
        }
    }
}
