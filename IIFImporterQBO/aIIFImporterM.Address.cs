namespace IIFImporterQBO {
    sealed internal partial class aIIFImporterM {
        // Address arrays handed to the library (QBAPIV3Cl.DoCommonAddr): lines 0 to 5, note 11,
        // city 13, state 14, postal code 15, country 16.
        public const int AddrCityEn = 13;
        public const int AddrStateEn = 14;
        public const int AddrPostalCodeEn = 15;
        public const int AddrCountryEn = 16;

        private static string AddrFld(string[] pFlds, short[] pNdxAR, int pX) {
            if (pNdxAR == null || pX < 0 || pX > Microsoft.VisualBasic.Information.UBound(pNdxAR) || pNdxAR[pX] < 0)
                return "";
            int i = pNdxAR[pX];
            return pFlds == null || i > Microsoft.VisualBasic.Information.UBound(pFlds) ? "" : (pFlds[i] ?? "").Trim();
        }

        /// <summary>
        /// Reads a "City, ST 12345" (or "City ST 12345") address line into qbCommon.City, State and
        /// PostalCode; false when the line does not look like a city line.
        /// </summary>
        public static bool GetCityStateC(ref string pLine, ref string pOutReason) {
            string line = (pLine ?? "").Trim();
            System.Text.RegularExpressions.Match m = System.Text.RegularExpressions.Regex.Match(line, @"^(.+?),?\s+([A-Za-z]{2,3})\.?\s+([A-Za-z0-9]{3,5}(?:[ -][A-Za-z0-9]{3,4})?)$");
            if (!m.Success)
                m = System.Text.RegularExpressions.Regex.Match(line, @"^(.+?),\s*([A-Za-z .]+?)\s*()$");
            if (!m.Success) {
                pOutReason = "Not a city line " + line;
                return false;
            }
            qbCommon.City = m.Groups[1].Value.Trim();
            qbCommon.State = m.Groups[2].Value.Trim();
            qbCommon.PostalCode = m.Groups[3].Value.Trim();
            return true;
        }

        /// <summary>When address line pAddr is a country name (CommonM.CountriesAR), it is taken as the country and cleared so it is not read as the city line.</summary>
        public static void CheckCountry(ref short pAddr, ref short[] pNdxAR, object pObj, ref string[] pFlds, ref string[] pTrnsFlds, ref string pOutCountry) {
            string line = AddrFld(pFlds, pNdxAR, pAddr);
            if (line == "" || CommonM.CountriesAR == null)
                return;
            for (int i = 0; i <= Microsoft.VisualBasic.Information.UBound(CommonM.CountriesAR); i++) {
                if (string.Equals(CommonM.CountriesAR[i], line, System.StringComparison.OrdinalIgnoreCase)
                    || (CommonM.CountryAbrAR != null && i <= Microsoft.VisualBasic.Information.UBound(CommonM.CountryAbrAR) && string.Equals(CommonM.CountryAbrAR[i], line, System.StringComparison.OrdinalIgnoreCase))) {
                    pOutCountry = CommonM.CountriesAR[i];
                    pFlds[pNdxAR[pAddr]] = "";
                    return;
                }
            }
        }

        /// <summary>
        /// Fills an address array from the address columns pAddr1..pAddr5: the lines before the city
        /// line (CityIn) as lines 0.., then city, state and postal code (qbCommon.City/State/PostalCode).
        /// </summary>
        public static void SetAddressFromCityInCreateAddrArray(object pObj, ref string pWhich, string pSendToWhich, ref string[] pAddrAR, ref short pAddr5, ref short pAddr4, ref short pAddr3, ref short pAddr2, ref short pAddr1, ref string[] pFlds, ref short[] pNdxar, ref bool pClear, ref string pOutReason) {
            short[] tNdxAR = Microsoft.VisualBasic.CompilerServices.Operators.CompareString(pWhich, "T", false) == 0 ? CommonHeaderM.tNdxAR : pNdxar;
            if (pClear || pAddrAR == null || pAddrAR.Length <= AddrCountryEn)
                pAddrAR = new string[AddrCountryEn + 1];
            short[] addrs = { pAddr1, pAddr2, pAddr3, pAddr4, pAddr5 };
            int n = 0;
            foreach (short a in addrs) {
                if (CityIn > 0 && a == CityIn)
                    break;
                string line = AddrFld(pFlds, tNdxAR, a);
                if (line != "")
                    pAddrAR[n++] = line;
            }
            if (CityIn > 0) {
                pAddrAR[AddrCityEn] = qbCommon.City;
                pAddrAR[AddrStateEn] = qbCommon.State;
                pAddrAR[AddrPostalCodeEn] = qbCommon.PostalCode;
            }
        }

        /// <summary>
        /// Builds the address array of a transaction from the five address columns starting at
        /// pAddr1 (ADDR1..ADDR5), finding the city line from the last one up; pOutAddr gets the
        /// lines joined. False when no address line is given.
        /// </summary>
        public static bool GetCommonAddrArray(ref string pSendToWhich, ref string[] pAddrAR, ref short pOutNdx, ref string pPrint, ref short pAddr1, ref short pFName, string[] pFlds, short[] pNdxAR, ref string pOutAddr, ref string pOutReason) {
            pAddrAR = new string[AddrCountryEn + 1];
            qbCommon.City = "";
            qbCommon.State = "";
            qbCommon.PostalCode = "";
            string[] lines = new string[5];
            int cityAt = -1;
            for (int i = 0; i < 5; i++)
                lines[i] = AddrFld(pFlds, pNdxAR, pAddr1 + i);
            for (int i = 4; i >= 1 && cityAt < 0; i--) {
                if (lines[i] != "") {
                    string l = lines[i];
                    string r = "";
                    if (GetCityStateC(ref l, ref r))
                        cityAt = i;
                }
            }
            pOutNdx = 0;
            for (int i = 0; i < 5; i++) {
                if (i == cityAt)
                    break;
                if (lines[i] != "")
                    pAddrAR[pOutNdx++] = lines[i];
            }
            if (cityAt >= 0) {
                pAddrAR[AddrCityEn] = qbCommon.City;
                pAddrAR[AddrStateEn] = qbCommon.State;
                pAddrAR[AddrPostalCodeEn] = qbCommon.PostalCode;
            }
            pOutAddr = string.Join("\r\n", System.Array.FindAll(lines, s => s != ""));
            if (pOutAddr == "") {
                pOutReason = "No address";
                return false;
            }
            return true;
        }
    }
}
