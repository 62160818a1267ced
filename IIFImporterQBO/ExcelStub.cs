/*
 * Keeps a shared Row value starting at zero and a CloseSS call that only returns true.
 */
namespace IIFImporterQBO
{
    using Microsoft.VisualBasic.CompilerServices;
    using System.Runtime.CompilerServices;

    [StandardModule]
    internal sealed class ExcelStub
    {
        public static int Row = 0;

        public static bool CloseSS()
        {
            return true;
        }
    }
}
