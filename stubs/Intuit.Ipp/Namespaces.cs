// Stand-in for the Intuit IPP .NET SDK v3: namespaces the program imports but takes nothing from.
namespace Intuit.Ipp.LinqExtender
{
    public interface IQueryContext<T>
    {
    }
}
