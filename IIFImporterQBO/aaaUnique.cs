using Microsoft.VisualBasic.CompilerServices;

namespace IIFImporterQBO
{
    [StandardModule]
    internal sealed class aaaUnique
    {
        /// <summary>
        /// Fixed identifiers; changing them separates this build from identifiers already stored or
        /// sent elsewhere.
        /// </summary>
        public const string GuidGen = "{8EEBAAE8-9CF5-435a-BC1F-221E62938AAB}";
        public const string ProgramBase = "IIFImporterQBO";
        public const string ProgramSuffix = "";
        public const string Program = "IIFImporterQBO";
        public const string Product = "IIFImporterQBO";
        public const string ProdID = "IIFOE1";
        public const int ProdRenewalNo = 276;
        public const string LorveTorProductIdOE = "280";
        public const string LorveTorProductIdDT = "260";
        /// <summary>
        /// Mutable, unlike the constants above, and starts equal to LorveTorProductIdDT, so it can
        /// later switch to the OE value.
        /// </summary>
        public static string LorveTorProductID = "260";
    }
}
