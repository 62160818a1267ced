/*
 * Supplies a DEAddSub entry point that ignores its arguments, leaves the reason string untouched
 * and always returns false.
 */
namespace IIFImporterQBO
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using Microsoft.VisualBasic;
    using Microsoft.VisualBasic.CompilerServices;

    [StandardModule]
    internal sealed class CustomFields
    {
        public static bool DEAddSub(ref object pObj, ref string[] pCFAR, [Optional, DefaultParameterValue("")] ref string pOutReason)
        {
            return false;
        }
    }
}
