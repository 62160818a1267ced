/*
 * Holds two empty strings: a compile-time constant and a static field that callers can reassign at
 * run time.
 */
using IIFImporterQBO;
namespace IIFImporterQBO
{
    [Microsoft.VisualBasic.CompilerServices.StandardModule()]
    internal sealed class ChangeControl
	{
		public const string BetaSpecial = "";
        public static string Beta = "";
    }
}
