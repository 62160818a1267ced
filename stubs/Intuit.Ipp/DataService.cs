// Stand-in for the Intuit IPP .NET SDK v3 (data service): members used by this program only.
using Intuit.Ipp.Core;
using Intuit.Ipp.Data;
using Intuit.Ipp.Exception;
using Intuit.Ipp.Store;

namespace Intuit.Ipp.DataService
{
    public class DataService
    {
        public DataService(ServiceContext serviceContext)
        {
            ServiceContext = serviceContext;
        }

        public ServiceContext ServiceContext { get; private set; }

        /// <summary>
        /// Unlike the SDK, which calls the QuickBooks Online REST service, these methods hand the
        /// entity to RealmStore.
        /// </summary>
        public T Add<T>(T entity) where T : IEntity
        {
            return (T)(IEntity)RealmStore.Open(ServiceContext).Add(Entity(entity), ServiceContext.Include);
        }

        public T Update<T>(T entity) where T : IEntity
        {
            return (T)(IEntity)RealmStore.Open(ServiceContext).Update(Entity(entity), ServiceContext.Include);
        }

        public T Delete<T>(T entity) where T : IEntity
        {
            return (T)(IEntity)RealmStore.Open(ServiceContext).Delete(Entity(entity));
        }

        private static IntuitEntity Entity(IEntity entity)
        {
            var intuitEntity = entity as IntuitEntity;
            if (intuitEntity == null)
            {
                throw new IdsException("The entity sent is null or not an entity of the service.");
            }
            return intuitEntity;
        }
    }
}
