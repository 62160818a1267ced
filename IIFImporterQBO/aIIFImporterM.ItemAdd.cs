namespace IIFImporterQBO {
    sealed internal partial class aIIFImporterM {
        /// <summary>
        /// Adds an item of type pType (QBAPIV3Cl.QBAPIItemAddSub) with the accounts, description
        /// and price of an !INVITEM row; a "parent:child" name is split by the caller. The added item
        /// is left in QBAPIV3Cl.ItemServiceRet, as the library's discount and assembly adds leave theirs.
        /// </summary>
        private static bool ItemAddFromIIF(Intuit.Ipp.Data.ItemTypeEnum pType, string pName, string pParent, string pDesc, string pPrice, string pAccnt, string pAccntCogs, string pAccntAsset, ref string pOutReason) {
            Intuit.Ipp.Data.Item outItemAdd = null;
            string outId = "", outSync = "";
            return QBOAPIV3VS2010.QBAPIV3Cl.QBAPIItemAddSub(ref QBOAPIV3VS2010.QBAPIV3Cl.ItemServiceRet, pName, pType, pAccntIncome: pAccnt, pAccntCogsExp: pAccntCogs, pAccntAsset: pAccntAsset,
                pDesc: pDesc, pPrice: pPrice, pParent: pParent == "" ? null : pParent, pOutItemAdd: ref outItemAdd, pOutId: ref outId, pOutSyncToken: ref outSync, pOutReason: ref pOutReason);
        }

        /// <summary>The item of type pType named in IIF row pFlds (columns by pNdxAR); CommonM.Msg gets the reason.</summary>
        private static bool ItemAddFromIIF(Intuit.Ipp.Data.ItemTypeEnum pType, short[] pNdxAR, string[] pFlds) {
            string name = "", desc = "", price = "", accnt = "", parent = "";
            bool found = false;
            string reason = "";
            CommonM.GetIfThere(ref name, pNdxAR, CommonHeaderM.pgmfNAME, pFlds, false, 0, ref found, true, ref reason);
            CommonM.GetIfThere(ref desc, pNdxAR, CommonHeaderM.pgmFDesc, pFlds, false, 0, ref found, true, ref reason);
            CommonM.GetIfThere(ref price, pNdxAR, CommonHeaderM.pgmfPRICE, pFlds, false, 0, ref found, true, ref reason);
            CommonM.GetIfThere(ref accnt, pNdxAR, CommonHeaderM.pgmfACCNT, pFlds, false, 0, ref found, true, ref reason);
            int colon = Microsoft.VisualBasic.Strings.InStrRev(name, ":");
            if (colon > 0) {
                parent = Microsoft.VisualBasic.Strings.Left(name, colon - 1);
                name = Microsoft.VisualBasic.Strings.Mid(name, colon + 1);
            }
            reason = "";
            bool retB = ItemAddFromIIF(pType, name, parent, desc, price, accnt, "", "", ref reason);
            CommonM.Msg = reason;
            return retB;
        }
    }
}
