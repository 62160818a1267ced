/*
 * Turns rows of tab-separated IIF import data into item, cheque and invoice requests, and provides
 * helpers that read addresses, accounts, names and error text for that import. Rows arrive as
 * split string arrays such as CommonM.Flds or CommonHeaderM.TrnsFlds. Short index arrays such as
 * tNdxAR and sNdxAR map each program field constant to its column, and a negative entry means the
 * column is absent. CommonM.GetIfThere reads a field through that mapping. The item wrappers pass
 * the values they read to ItemAddFromIIF or to the qbCommon.aQBCom add routines. DoTrnsAddr,
 * GetAccounts and CheckAddSubIIF fill shared state (City, State, CityIn, BAddrAR, AccntAR, Memo)
 * that later steps read, and failures come back through pOutReason, the shared CommonM.Ern, Erd
 * and Msg, and ErrLogHandling prompts whose answer the code reads back from CommonM.retB.
 */
namespace IIFImporterQBO {
    sealed internal partial class aIIFImporterM {
        public static bool TxnDelSub(string pTxnID, qbCommon.ENTxnDelType pTransType, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue(0)] ref int pOutCnt, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pOutReason)
        {
            bool TxnDelSubRet = default;
            return TxnDelSubRet;
        }
        public static bool ItemGroupModSubIIF() { return default; }
        public static bool ItemSalesTaxModSubIIF() { return default; }
        public static void ItemOtherChargeModSubIIF(ref object pItem, ref object pSource, ref object pStatus)
        {
        }
        public static bool ItemNonInventoryModSubIIF() { return default; }
        /// <summary>
        /// Returns whatever ItemAddFromIIF reports. The item strings are passed to it by value, so
        /// the callee cannot change the caller's copies. pOutReason is passed by ref, so the
        /// failure text reaches the caller.
        /// </summary>
        public static bool ItemOtherChargeAddSubIIF(ref short[] pNdxAR, ref object pFlds, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pName, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pParent, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pDesc, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pPrice, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pAccnt, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pAccntCogs, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pAccntAsset, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pOutReason)
        {
            // The item's own columns come in pName..pAccntAsset; pNdxAR/pFlds are the row they were read from.
            return ItemAddFromIIF(Intuit.Ipp.Data.ItemTypeEnum.OtherCharge, pName, pParent, pDesc, pPrice, pAccnt, pAccntCogs, pAccntAsset, ref pOutReason);
        }
        /// <summary>
        /// Reads the cost and quantity columns from the row itself and passes them, with the
        /// caller's name, description, price and accounts, to the shared assembly add routine.
        /// </summary>
        public static bool ItemInventoryAssemblyAddSubIIF(ref short[] pNdxAR, ref string[] pFlds, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pName, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pDesc, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pPrice, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pAccnt, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pAccntExpense, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pAccntAsset, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pMPN, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pOutReason)
        {
            // parent and tax are always sent as empty strings. cost and qty start empty, and
            // GetIfThere fills them from the row through the index array.
            string parent = "", tax = "", cost = "", qty = "";
            bool found = false;
            string reason = "";
            // Both lookups share the found and reason scratch values. The method's result comes
            // only from the add call below.
            CommonM.GetIfThere(ref cost, pNdxAR, CommonHeaderM.pgmFCost, pFlds, false, 0, ref found, true, ref reason);
            CommonM.GetIfThere(ref qty, pNdxAR, CommonHeaderM.fQNTYVAL, pFlds, false, 0, ref found, true, ref reason);
            // Every argument is passed by ref, so any change the add routine makes to the name,
            // description, price or account strings, or to pOutReason, is visible to the caller.
            return qbCommon.aQBCom.ItemInventoryAssemblyAddSub(ref pName, ref parent, ref pDesc, ref pPrice, ref pAccnt, ref pAccntExpense, ref pAccntAsset, ref tax, ref cost, ref qty, ref pOutReason);
        }
        public static bool ItemInventoryAssemblyModSubIIF(ref short[] pNdxAR, ref object pFlds, ref string pListID, ref string pEditSequence, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] string pClearInGroupStr, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue(false)] bool pDoNow, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pOutReason)
        {
            bool retB = default;
            return retB;
        }
        public static bool ItemInventoryModSubIIF(ref short[] pNdxAR, ref object pFlds, ref string pListID, ref string pEditSequence) { return default; }
        /// <summary>
        /// The group item takes no parent and no asset account. pAccntExpense goes in the same
        /// argument slot where the other-charge wrapper passes its COGS account.
        /// </summary>
        public static bool ItemGroupAddSubIIF(ref short[] pNdxAR, ref string[] pFlds, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pName, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pDesc, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pPrice, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pAccnt, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pAccntExpense, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pOutReason)
        {
            string parent = "", asset = "";
            // The same ItemAddFromIIF overload as the other-charge wrapper, called with the Group
            // item type.
            return ItemAddFromIIF(Intuit.Ipp.Data.ItemTypeEnum.Group, pName, parent, pDesc, pPrice, pAccnt, pAccntExpense, asset, ref pOutReason);
        }
        public static bool ItemGroupLineAddSubIIF(ref short[] pNdxAR, ref string[] pFlds, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pName, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pDesc, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pPrice, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pAccnt, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pAccntExpense, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pOutReason)
        {
            bool retB = default; // done nothing
            return retB;
        }
        public static bool ItemAssemblyLineAddSubIIF(ref short[] pNdxAR, ref string[] pFlds, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pName, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pDesc, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pPrice, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pAccnt, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pAccntExpense, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pOutReason)
        {
            bool retB = default;
            return retB;
        }

        public static bool ItemAssemblyLineModSubIIF(ref short[] pNdxAR, ref string[] pFlds, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pName, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pDesc, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pPrice, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pAccnt, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pAccntExpense, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] string pClearInGroupStr, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pOutReason)
        {
            bool retB = default;

            return retB;
        }
        public static bool DoEndAssembly(ref short[] pNdxAR, ref string[] pFlds, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pOutReason)
        {
            bool retB = default;

            return retB;
        }

        public static bool DoCommonItemNonInventoryIIF(object pObj, ref short[] pNdxAR, ref object pFlds, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref object pItem)
        {
            bool retB = default;
            return retB;
        }
        /// <summary>
        /// This overload takes the index array and the whole row instead of separate column values.
        /// The (string[]) cast throws InvalidCastException when pFlds holds any other kind of
        /// object.
        /// </summary>
        public static bool ItemSalesTaxAddSubIIF(ref short[] pNdxAR, ref object pFlds) { return ItemAddFromIIF(Intuit.Ipp.Data.ItemTypeEnum.Tax, pNdxAR, (string[])pFlds); }
        /// <summary>
        /// Same pattern as the sales-tax wrapper above, with the Payment item type and the same
        /// cast rule for pFlds.
        /// </summary>
        public static bool ItemPaymentAddSubIIF(ref short[] pNdxAR, ref object pFlds) { return ItemAddFromIIF(Intuit.Ipp.Data.ItemTypeEnum.Payment, pNdxAR, (string[])pFlds); }
        public static bool ItemPaymentModSubIIF(ref short[] pNdxAR, ref object pFlds, ref object pListID, ref object pEditSequence) { return default; }
        /// <summary>
        /// Same pattern, with the Subtotal item type.
        /// </summary>
        public static bool ItemSubTotalAddSubIIF(ref short[] pNdxAR, ref object pFlds) { return ItemAddFromIIF(Intuit.Ipp.Data.ItemTypeEnum.Subtotal, pNdxAR, (string[])pFlds); }

        /// <summary>
        /// Sets the tax vendor name, the description and the tax rate on a sales-tax item. It does
        /// nothing unless the country is "US". pObj is reached by late binding, so the property
        /// names must exist at run time.
        /// </summary>
        public static void DoItemSalesTaxCommonIIF(object pObj, ref object pNdxAR) {
            // CompareString with false is a binary, case-sensitive comparison, so a country code
            // of "us" or "Us" also returns early.
            if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(qbCommon.qbCountry, "US", false) != 0) {
                return;
            }
            // we dont use SalesTaxCodeRef? because we dont know if its taxable or not 
            ProductStuff.QBSetValS(Microsoft.VisualBasic.CompilerServices.NewLateBinding.LateGet(Microsoft.VisualBasic.CompilerServices.NewLateBinding.LateGet(pObj, null, "TaxVendorRef", new object[0], null, null, null), null, "name", new object[0], null, null, null), CommonHeaderM.fTAXVEND);
            // The description goes through the same QBSetValS helper as the tax vendor, with the
            // program's description field constant.
            ProductStuff.QBSetValS(Microsoft.VisualBasic.CompilerServices.NewLateBinding.LateGet(pObj, null, "ItemDesc", new object[0], null, null, null), CommonHeaderM.pgmFDesc);
            string s1;
            string s2;
            // The parameter is typed object, and this cast throws when it does not hold a short
            // array.
            short[] ndxAR = (short[])pNdxAR;
            bool found = false;
            string reason = "";
            s1 = null;
            // The rate is written only when the price field contains a percent sign. For example,
            // "7.5%" gives 7.5. A price without a percent sign, or just "%", leaves the rate at 0.
            CommonM.GetIfThere(ref s1, ndxAR, CommonHeaderM.pgmfPRICE, CommonM.Flds, false, 0, ref found, true, ref reason);
            // s2 begins as the text "0". This is the value handed to QBSetVal when the price has
            // no usable percent figure.
            s2 = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(0);
            // InStr returns 0 when the percent sign is absent, and also when s1 is empty or null,
            // so both of those cases keep s2 at "0".
            if (Microsoft.VisualBasic.Strings.InStr(s1, "%", Microsoft.VisualBasic.CompareMethod.Binary) != 0) {
                s1 = Microsoft.VisualBasic.Strings.Replace(s1, "%", "");
                if (Microsoft.VisualBasic.Strings.Len(s1) > 0) {
                    // Val reads the leading number and stops at the first character it cannot use.
                    // For example, "7.5% off" becomes "7.5 off" once the percent sign is removed,
                    // and Val returns 7.5. Val always treats the period as the decimal separator,
                    // whatever the culture.
                    s2 = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(Microsoft.VisualBasic.Conversion.Val(s1));
                }
            }
            // The current TaxRate value is fetched into a local object so that QBSetVal, which
            // takes its target by ref, has something to overwrite.
            object taxRate = Microsoft.VisualBasic.CompilerServices.NewLateBinding.LateGet(pObj, null, "TaxRate", new object[0], null, null, null);
            reason = "";
            // reason is cleared first so that the text from the earlier field lookup is not
            // mistaken for a failure of this set.
            qbCommon.aQBCom.QBSetVal(ref taxRate, s2, false, false, false, true, false, ref reason);
            // Writes the converted value back through the property setter. Changing the local copy
            // alone would not update pObj.
            Microsoft.VisualBasic.CompilerServices.NewLateBinding.LateSetComplex(
                pObj, null, "TaxRate", new object[] { taxRate }, null, null, true, false);
        }

        public static bool PriceLevelAddSubIIF(ref object pNdxAR) { return default; }
        public static bool PriceLevelLineAddSubIIF(ref object pNdxAR) { return default; }
        public static void PriceLevelAppendSubIIF(ref short[] pNdxAR) {}
        public static object PriceLevelModSubIIF(ref short[] pNdxAR, ref object pListID, ref object pEditSequence) { return default; }
        public static object PriceLevelLineModSubIIF(ref short[] pNdxAR, ref object pListID, ref object pEditSequence) { return default; }

        /// <summary>
        /// Returns false straight away when the field has no mapped column (a negative index).
        /// Otherwise it parses the mapped field, which it may change through the ref.
        /// </summary>
        public static bool GetCityState(ref string[] pFlds, ref short[] pNdAR, ref short pX, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pOutReason)
        {
            bool retB;
            retB = false;
            // Only the sign of the mapped index is checked. A non-negative index must still fall
            // inside pFlds, or the element access below throws.
            if (pNdAR[pX] < 0)
            {
                return retB;
            }
            // Passing the array element by ref lets GetCityStateC rewrite that field in place
            // inside pFlds, so the caller's row reflects any change it makes.
            return GetCityStateC(ref pFlds[pNdAR[pX]], ref pOutReason);
        }

        public static bool EstimateAddSubIIF(ref string[] pCFAR, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pOutReason) { return default; }
        public static bool EstimateLineAddSubIIF(ref string[] pCFAR, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pOutReason) { return default; }
        public static bool SalesOrderAddSubIIF(ref string[] pCFAR, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pOutReason) { return default; }
        public static bool SalesOrderLineAddSubIIF(ref string[] pCFAR, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pOutReason) { return default; }
        public static object ItemReceiptAddSubIIF() { return default; }
        public static bool ItemReceiptLineAddSubIIF() { return default; }

        /// <summary>
        /// Finds the city/state line of a transaction address by checking address fields 5, 4, 3
        /// and 2 in that order. The first match is recorded in CityIn, and 0 means none matched.
        /// Errors are logged and do not go further up.
        /// </summary>
        public static void DoTrnsAddr(object pObj, ref short pAddr1, ref short pAddr2, ref short pAddr3, ref short pAddr4, ref short pAddr5, short[] pNdxar, string[] pFlds, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pOutReason) {
            string tS;
            bool tB;

            // Resets the VB Err object, so the catch block reports only an error raised in this
            // call.
            Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
            try {
                // pOutReason is cleared on entry. After a normal run it holds only what the
                // address builder below writes into it.
                pOutReason = "";
                // The city, state and postal code are cleared first, so a failed parse does not
                // leave values from the previous record.
                qbCommon.City = "";
                qbCommon.State = "";
                qbCommon.PostalCode = "";
                CityIn = 0;
                // tS is reset before each helper call and serves only as a throwaway reason
                // string. The country check runs against the fifth address field, using the
                // transaction index array and TrnsFlds.
                ref short argpAddr = ref pAddr5; ref short[] argptNdxAR = ref CommonHeaderM.tNdxAR; object argpObj = pObj; ref string[] argpFlds = ref CommonHeaderM.TrnsFlds; tS = "";
                CheckCountry(ref argpAddr, ref argptNdxAR, argpObj, ref pFlds, ref argpFlds, ref tS);
                // The city/state search reads through CommonHeaderM.tNdxAR, while the address
                // array builder further down reads through the pNdxar parameter. The two index
                // arrays must both describe pFlds.
                ref short[] argpNdAR = ref CommonHeaderM.tNdxAR; ref short argpX = ref pAddr5; tS = "";
                // GetCityState returns false for an unmapped field, so an address line whose
                // column is missing simply moves the search on to the next lower field.
                if (GetCityState(ref pFlds, ref argpNdAR, ref argpX, ref tS)) {
                    CityIn = pAddr5;
                }
                else {
                    // Reached only when field 5 did not parse as a city/state line.
                    ref short[] argpNdAR1 = ref CommonHeaderM.tNdxAR; ref short argpX1 = ref pAddr4; tS = "";
                    if (GetCityState(ref pFlds, ref argpNdAR1, ref argpX1, ref tS)) {
                        CityIn = pAddr4;
                    }
                    else {
                        // Reached only when neither field 5 nor field 4 matched.
                        ref short[] argpNdAR2 = ref CommonHeaderM.tNdxAR; ref short argpX2 = ref pAddr3; tS = "";
                        if (GetCityState(ref pFlds, ref argpNdAR2, ref argpX2, ref tS)) {
                            CityIn = pAddr3;
                        }
                        else {
                            // Last candidate. pAddr1 is never tried, so a city/state in the first
                            // address line leaves CityIn at 0.
                            ref short[] argpNdAR3 = ref CommonHeaderM.tNdxAR; ref short argpX3 = ref pAddr2; tS = "";
                            if (GetCityState(ref pFlds, ref argpNdAR3, ref argpX3, ref tS)) {
                                CityIn = pAddr2;
                            }
                        }
                    }
                }
                // The billing address array is used only when the first address index is the ADDR1
                // field. Any other index is filled as a shipping address.
                if (pAddr1 == CommonHeaderM.pgmfADDR1) {
                    // Billing Address
                    tS = "T"; string argpSendToWhich1 = "B"; ref string[] argpAddrAR1 = ref CommonM.BAddrAR; ref short argptAddr5 = ref pAddr5;
                    ref short argptAddr4 = ref pAddr4;
                    ref short argptAddr3 = ref pAddr3;
                    ref short argptAddr2 = ref pAddr2;
                    ref short argptAddr1 = ref pAddr1;
                    // Fills the shared CommonM.BAddrAR. CheckAddSubIIF later passes this same
                    // array as the cheque's billing address. All five address indices go in by
                    // ref, along with this row and the caller's index array.
                    tB = true; SetAddressFromCityInCreateAddrArray(null, ref tS, argpSendToWhich1, ref argpAddrAR1, ref argptAddr5, ref argptAddr4, ref argptAddr3, ref argptAddr2, ref argptAddr1, ref pFlds, ref pNdxar, ref tB, ref pOutReason);
                }
                else {
                    // Shipping Address
                    tS = "T"; string argpSendToWhich = "S"; ref string[] argpAddrAR = ref CommonM.SAddrAR; ref short argptAddr51 = ref pAddr5;
                    ref short argptAddr41 = ref pAddr4;
                    ref short argptAddr31 = ref pAddr3;
                    ref short argptAddr21 = ref pAddr2;
                    ref short argptAddr11 = ref pAddr1;
                    // Same build as the billing branch, but targets CommonM.SAddrAR with the "S"
                    // selector.
                    tB = true; SetAddressFromCityInCreateAddrArray(null, ref tS, argpSendToWhich, ref argpAddrAR, ref argptAddr51, ref argptAddr41, ref argptAddr31, ref argptAddr21, ref argptAddr11, ref pFlds, ref pNdxar, ref tB, ref pOutReason);
                }
            }
            catch (System.Exception ex) {
                // SetProjectError loads the exception into the VB Err object, so Err().Number and
                // Err().Description on the next lines describe this exception.
                Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
                // The error number and description overwrite the shared CommonM.Ern and Erd, which
                // other code such as QBGetEnglishMsg reads as its default message.
                CommonM.Ern = Microsoft.VisualBasic.Information.Err().Number;
                CommonM.Erd = Microsoft.VisualBasic.Information.Err().Description;
                CommonM.Msg = "Trns Ship Addr err=" + Microsoft.VisualBasic.CompilerServices.Conversions.ToString(CommonM.Ern) + " "
                    + CommonM.Erd;
                // Stops in an attached debugger only when the shared testing flag is on. Otherwise
                // execution goes straight to the prompt.
                if (CommonM.MyTesting) {
                    System.Diagnostics.Debugger.Break();
                }
                // Critical error prompt. Answering No ends the run (check ID 7).
                ref string argpStatusMessage = ref CommonM.Msg; tS = "CRITICAL\t" + Microsoft.VisualBasic.CompilerServices.Conversions.ToString(CommonM.InCntWorkingOn) + "\t" + CommonM.Msg; string argpEnglishMsg = "Hit YES to continue, NO to terminate, Cancel to cancel operation"; Microsoft.VisualBasic.MsgBoxStyle argpStyle = Microsoft.VisualBasic.MsgBoxStyle.YesNo; short argCheckID = 7; tB = false; bool argpDisplayEnglish = false;
                bool argpBriefEnglish = true;
                // The prompt shows the record counter InCntWorkingOn together with the message.
                // Whatever the answer, this method returns normally after the prompt, and the
                // caller sees no exception.
                bool argpLastCheck = true; ErrLogHandling.DoErrorsNoReturnCancel(ref argpStatusMessage, ref tS, ref argpEnglishMsg, ref argpStyle, ref argCheckID, ref tB, ref argpDisplayEnglish, ref argpBriefEnglish, ref argpLastCheck);
                // Clears Err again so the handled error does not linger into later VB error
                // checks.
                Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
            }
        }
        /// <summary>
        /// Builds an invoice modify request through late-bound message-set calls. The sales rep is
        /// given as initials looked up from the rep name, and the terms and sync token are set only
        /// when they are not empty. DueDate is always converted, so a value that cannot be read as
        /// a date throws.
        /// </summary>
        public static void InvoiceModSubNotUsed(ref object TxId, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref object EdtSeq, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref object pDuedate, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref object tRep, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref object Trms, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref object DrNm)
        {
            bool tB;
            object TheObj = default;
            object RepInits;
            string tS;
            string repName;
            string lReason;
            string openPath = "";
            string openReturn = "";
            bool openB1 = true;
            bool openB2 = false;
            string openS = "";
            bool openB3 = false;
            bool found = false;

            lReason = "";
            // Opens the connection before any request is built. Every argument is a local scratch
            // value, and lReason receives any failure text.
            qbCommon.QBOpen(openPath, ref openReturn, ref openB1, ref openB2, ref openS, ref openB3, true, ref lReason);
            // Empties the shared request set, so requests queued by an earlier call are not sent
            // together with this modify.
            Microsoft.VisualBasic.CompilerServices.NewLateBinding.LateCall(qbCommon.RequestMsgSet, null, "ClearRequests", new object[0], null, null, null, true);
            // The late-bound append result is cast to Invoice. A different return type throws
            // InvalidCastException here, before any field is set.
            qbCommon.InvoiceMod = (Intuit.Ipp.Data.Invoice)Microsoft.VisualBasic.CompilerServices.NewLateBinding.LateGet(qbCommon.RequestMsgSet, null, "AppendInvoiceModRq", new object[0], null, null, null);
            qbCommon.InvoiceMod.Id = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(TxId);
            RepInits = "";
            // tS is seeded from TheObj, which is still its default value at this point. It is then
            // replaced by the REP column lookup.
            tS = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(TheObj);
            lReason = "";
            // The rep name comes from the REP column of the current row in the shared
            // CommonM.Flds, read through tNdxAR.
            CommonM.GetIfThere(ref tS, CommonHeaderM.tNdxAR, CommonHeaderM.fREP, CommonM.Flds, true, 0, ref found, true, ref lReason);
            TheObj = tS;
            // When the row has no rep, RepInits stays the empty string, and that empty value is
            // still written to the rep reference below.
            if (Microsoft.VisualBasic.Strings.Len(TheObj) > 0) {
                tS = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(RepInits);
                repName = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(TheObj);
                // GetRepInits returns the initials through tS and may also adjust repName. Both
                // are copied back into the object locals on the next lines.
                tB = qbCommon.GetRepInits(ref tS, ref repName);
                TheObj = repName;
                RepInits = tS;
            }
            // SalesRepRef must already be non-null on the appended invoice, because its name is
            // read on the next line. The same applies to SalesTermRef when terms are given.
            Intuit.Ipp.Data.ReferenceType repRef = qbCommon.InvoiceMod.SalesRepRef;
            object repRefName = repRef.name;
            lReason = "";
            // repRefName is a local copy of the name, so QBSetVal updates only that copy, and the
            // next line writes it back to the reference.
            qbCommon.aQBCom.QBSetVal(ref repRefName, RepInits, false, false, false, true, false, ref lReason);
            repRef.name = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(repRefName);
            // Len on an object gives 0 for null or an empty string, so missing terms leave
            // SalesTermRef untouched.
            if (Microsoft.VisualBasic.Strings.Len(Trms) > 0) {
                qbCommon.InvoiceMod.SalesTermRef.name = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(Trms);
            }
            // pDuedate defaults to an empty string, and calling without a date therefore fails in
            // ToDate.
            qbCommon.InvoiceMod.DueDate = Microsoft.VisualBasic.CompilerServices.Conversions.ToDate(pDuedate);
            // A non-empty edit sequence is stored as the SyncToken.
            if (Microsoft.VisualBasic.Strings.Len(EdtSeq) > 0) {
                qbCommon.InvoiceMod.SyncToken = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(EdtSeq);
            }
        }
        
        /// <summary>
        /// Loads the chart of accounts from Chart.iif in qbPth into parallel arrays: upper-case
        /// names in AccntAR and numbers in AccntNumAR, both at index aNdx. aNdx is not reset here,
        /// so calling this again adds to the arrays that are already there.
        /// </summary>
        public static void GetAccounts()
        {
            object lFile;
            int cnt;
            int iH = 0;
            int ErnAccnt = 0;
            string Dt;
            string RecordS;
            object RecordSVI;
            string FldS;
            string EnglishMsgYesNoS;
            Microsoft.VisualBasic.MsgBoxStyle pVBYesNo;
            object pCheckID;
            short pTermOn;
            bool pDisplayEnglish;
            bool pBriefEnglish;
            bool pLastCheck;
            bool pDoLog;
            short dbgLevel;
            bool dbgB1;
            bool dbgB2;
            bool dbgB3;
            bool parseB1;
            short parseMax;
            bool parseB2;
            short parseStart;

            // Logs entry at debug level 5 through the shared fnDebug helper. The three flags are
            // passed by ref as fnDebug expects.
            Dt = "Get Accounts Entered ";
            dbgLevel = 5; dbgB1 = false; dbgB2 = true; dbgB3 = true;
            CommonM.fnDebug(ref Dt, ref dbgLevel, ref dbgB1, ref dbgB2, ref dbgB3);

            // Pre-sizes both arrays to hold 11 more slots than the current index. For example,
            // with aNdx at 0 each array gets length 11, covering indexes 0 to 10.
            System.Array.Resize<string>(ref qbCommon.AccntAR, checked(aNdx + 10 + 1));
            System.Array.Resize<string>(ref qbCommon.AccntNumAR, checked(aNdx + 10 + 1));
            // The folder and file name are joined by plain concatenation, so qbPth must already
            // end with a path separator.
            lFile = qbPth + "Chart.iif";
            // A missing folder or a missing file is fatal. EndApp ends the process.
            if (!IIFImporterQBO.My.MyProject.Computer.FileSystem.DirectoryExists(qbPth)) {
                CommonM.Msg = "Account iif file " + Microsoft.VisualBasic.CompilerServices.Conversions.ToString(lFile) + " not found";
                dbgLevel = 5; dbgB1 = false; dbgB2 = true; dbgB3 = true;
                CommonM.fnDebug(ref CommonM.Msg, ref dbgLevel, ref dbgB1, ref dbgB2, ref dbgB3);
                // The MsgBox result is kept in the shared CommonM.retB before EndApp ends the run.
                CommonM.retB = (int)Microsoft.VisualBasic.Interaction.MsgBox(CommonM.Msg, Microsoft.VisualBasic.MsgBoxStyle.Critical, "IIFImporterQBO");
                Microsoft.VisualBasic.CompilerServices.ProjectData.EndApp();
            }
            // Checked separately from the folder, so an existing folder that has no Chart.iif in
            // it also ends the run.
            if (!IIFImporterQBO.My.MyProject.Computer.FileSystem.FileExists(Microsoft.VisualBasic.CompilerServices.Conversions.ToString(lFile))) {
                CommonM.Msg = "Account iif file " + Microsoft.VisualBasic.CompilerServices.Conversions.ToString(lFile) + " not found";
                dbgLevel = 5; dbgB1 = false; dbgB2 = true; dbgB3 = true;
                CommonM.fnDebug(ref CommonM.Msg, ref dbgLevel, ref dbgB1, ref dbgB2, ref dbgB3);
                CommonM.retB = (int)Microsoft.VisualBasic.Interaction.MsgBox(CommonM.Msg, Microsoft.VisualBasic.MsgBoxStyle.Critical, "IIFImporterQBO");
                Microsoft.VisualBasic.CompilerServices.ProjectData.EndApp();
            }
            // File number 7 is fixed. It must be closed on every exit path, and no other open file
            // may use 7.
            Microsoft.VisualBasic.FileSystem.FileOpen(7, qbPth + "Chart.iif", Microsoft.VisualBasic.OpenMode.Input);
            int Ndx;

            // Reads line by line until end of file. Each line is one IIF row, either a "!ACCNT"
            // header or an "ACCNT" data row.
            while (!Microsoft.VisualBasic.FileSystem.EOF(7)) {
                // LineInput returns a string, which is kept in an object variable here and
                // converted back after parsing.
                RecordSVI = Microsoft.VisualBasic.FileSystem.LineInput(7);
                // iH counts the lines read. It is not reset, because it is a local that starts at
                // 0.
                iH = checked(iH + 1);
                Ndx = (int)Microsoft.VisualBasic.Strings.InStr(Microsoft.VisualBasic.CompilerServices.Conversions.ToString(RecordSVI), "\n", Microsoft.VisualBasic.CompareMethod.Binary);
                // LineInput removes line breaks, so this check matches only when the line still
                // holds a line feed. The file is then treated as LF-only: an error is reported and
                // reading stops.
                if (Ndx != 0) {
                    sRecordHasNoCR = true;
                    sRecordAR = Microsoft.VisualBasic.Strings.Split(Microsoft.VisualBasic.CompilerServices.Conversions.ToString(RecordSVI), "\n", -1, Microsoft.VisualBasic.CompareMethod.Binary);
                    iRecMax = checked((short)Microsoft.VisualBasic.Information.UBound(sRecordAR, 1));
                    // The piece index wraps to 0 once it passes the last piece. For example, with
                    // three pieces iRecMax is 2, and an iRecNdx of 3 resets to 0 before the piece
                    // is read.
                    if (iRecNdx > iRecMax) {
                        iRecNdx = 0;
                    }
                    // sRecordAR, iRecNdx and sRecordHasNoCR are class-level fields, so the chosen
                    // piece and the advanced index stay in place after this method returns.
                    RecordSVI = sRecordAR[iRecNdx];
                    iRecNdx = checked((short)(iRecNdx + 1));
                    CommonM.Msg = "There is no cr (chr(13)) in the record";
                    Dt = "CRITICAL";
                    EnglishMsgYesNoS = "Hit YES to continue, NO to terminate";
                    pVBYesNo = Microsoft.VisualBasic.MsgBoxStyle.YesNo;
                    pTermOn = 7;
                    pDisplayEnglish = false;
                    pBriefEnglish = false;
                    pLastCheck = true;
                    pCheckID = 1;
                    pDoLog = true;
                    // Shows the critical YesNo prompt through the standard error handler, with
                    // logging on. Its answer is handled inside that routine.
                    ErrLogHandling.DoErrorsNoReturnStd(ref CommonM.Msg, ref Dt, ref EnglishMsgYesNoS, ref pVBYesNo, ref pTermOn, ref pDisplayEnglish, ref pBriefEnglish, ref pLastCheck, ref pCheckID, ref pDoLog);
                    // The file is closed before the early return so that file number 7 is free for
                    // the next open.
                    Microsoft.VisualBasic.FileSystem.FileClose(7);
                    return;
                }
                RecordS = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(RecordSVI);
                // Splits the line on tabs into the shared CommonM.Flds, starting at index 0 and
                // allowing up to 30 fields. RecordS is passed by ref and may come back changed.
                FldS = "\t";
                parseB1 = true;
                parseMax = 30;
                parseB2 = true;
                parseStart = 0;
                CommonM.ParseIt(ref RecordS, ref CommonM.Flds, ref FldS, ref parseB1, ref parseMax, ref parseB2, ref parseStart);
                // Keeps the object copy in step with any change ParseIt made to the record string.
                RecordSVI = RecordS;
                // The "!ACCNT" header row gives the ACCNUM column position. Every ACCNT data row
                // after it needs that column. Without it, the app ends.
                if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(CommonM.Flds[0], "!ACCNT", false) == 0) {
                    // Starts at 1 because column 0 holds the row tag. Column 0 can therefore never
                    // be the ACCNUM column, which is why ErnAccnt can use 0 to mean not found. The
                    // match is exact and case-sensitive, and CommonM.iFlds must hold the last
                    // field index of the row just parsed.
                    for (cnt = 1; cnt <= CommonM.iFlds; cnt = checked(cnt + 1)) {
                        if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(CommonM.Flds[cnt], "ACCNUM", false) == 0) {
                            // A later "!ACCNT" header without ACCNUM keeps the position found by
                            // an earlier header, because ErnAccnt is only ever set on a match.
                            ErnAccnt = cnt;
                            break;
                        }
                    }
                }
                else {
                    // Rows with any other tag are skipped without error.
                    if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(CommonM.Flds[0], "ACCNT", false) == 0) {
                        // A data row that comes before any header, or a file whose header lacks
                        // ACCNUM, ends the run here.
                        if (ErnAccnt == 0) {
                            CommonM.Msg = "ACCNUM column not found in " + Microsoft.VisualBasic.CompilerServices.Conversions.ToString(lFile);
                            dbgLevel = 5; dbgB1 = false; dbgB2 = true; dbgB3 = true;
                            CommonM.fnDebug(ref CommonM.Msg, ref dbgLevel, ref dbgB1, ref dbgB2, ref dbgB3);
                            CommonM.retB = (int)Microsoft.VisualBasic.Interaction.MsgBox(CommonM.Msg, Microsoft.VisualBasic.MsgBoxStyle.Critical, "IIFImporterQBO");
                            Microsoft.VisualBasic.CompilerServices.ProjectData.EndApp();
                        }
                        // Grows the array by 10 slots past the current index once the index
                        // reaches the upper bound. For example, with aNdx 10 and bound 10, the new
                        // length is 21.
                        if (aNdx >= Microsoft.VisualBasic.Information.UBound(qbCommon.AccntAR, 1)) {
                            System.Array.Resize<string>(ref qbCommon.AccntAR, checked(aNdx + 10 + 1));
                        }
                        // AccntNumAR is resized on every row, not only when it is full, so the two
                        // arrays can have different lengths.
                        System.Array.Resize<string>(ref qbCommon.AccntNumAR, checked(aNdx + 10 + 1));
                        // The account name is column 1, stored in upper case, so later name
                        // lookups against AccntAR must compare upper-case text.
                        qbCommon.AccntAR[aNdx] = Microsoft.VisualBasic.Strings.UCase(System.String.Copy(CommonM.Flds[1]));
                        // The number is taken from the header-mapped column. It sits at the same
                        // aNdx as its name, and this pairing is what keeps the two arrays
                        // parallel.
                        qbCommon.AccntNumAR[aNdx] = System.String.Copy(CommonM.Flds[ErnAccnt]);
                        // aNdx is a class-level counter. After the loop it equals the number of
                        // accounts stored, counting those from earlier calls.
                        aNdx = checked(aNdx + 1);
                    }
                }
            }
            // Normal exit after the last line. File number 7 is released here.
            Microsoft.VisualBasic.FileSystem.FileClose(7);
        }
        public static bool ItemDiscountAddSubIIF(ref short[] pNdxAR, ref object pFlds, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref object pName, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref object pParent, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref object pp, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref object pDesc, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref object pPrice, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref object pAccnt) {
            // The object parameters are converted to local strings. Any change the discount add
            // routine makes to these strings is therefore not seen by the caller.
            string reason = "";
            string name = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(pName), desc = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(pDesc);
            string price = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(pPrice), accnt = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(pAccnt);
            string expense = "", parent = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(pParent), tax = "", cost = "";
            // The expense account, tax code and cost are always sent empty. The parent comes from
            // pParent, and pp is not passed on.
            bool retB = qbCommon.aQBCom.ItemDiscountAddSub(ref name, ref desc, ref price, ref accnt, ref expense, ref parent, ref tax, ref cost, ref reason);
            // The failure reason goes to the shared CommonM.Msg instead of a ref parameter, so
            // callers must read it from there.
            CommonM.Msg = reason;
            return retB;
        }
        public static bool ItemDiscountModSubIIF(ref short[] pNdxAR, ref object pFlds, ref object pListID, ref object pEditSequence) {
            bool retB = false;
            return retB;
        }
        /// <summary>
        /// Applies title case. The first character, and each character after a space, period,
        /// hyphen, apostrophe or comma, is made upper case, and every other character is made lower
        /// case. For example, "o'BRIEN-SMITH jr." becomes "O'Brien-Smith Jr.". Because of this,
        /// names written as "MacDonald" lose the inner capital.
        /// </summary>
        public static string NameConform(ref object pName) {
            string NameConformRet = default;
            bool ReplaceIt;
            int i;
            object s;
            string Dt;
            short dbgLevel = 5;
            bool dbgB1 = false;
            bool dbgB2 = true;
            bool dbgB3 = true;
            // The result starts as the unchanged input, and it is returned as it is when the name
            // is empty.
            NameConformRet = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(pName);

            Dt = "Name Conform function entered ";
            CommonM.fnDebug(ref Dt, ref dbgLevel, ref dbgB1, ref dbgB2, ref dbgB3);

            // s holds the working copy. Each character change below builds a new string in Dt and
            // stores it back into s.
            s = pName;
            // An empty or null name is returned without change.
            if (Microsoft.VisualBasic.Strings.Len(s) != 0) {
                // Starting with the flag set makes the first letter upper case, even when leading
                // separators come before it. For example, "  john" becomes "  John".
                ReplaceIt = true;

                // Mid is 1-based, so i runs from 1 to the length. The length never changes,
                // because each replacement swaps one character for one character.
                for (i = 1; i <= Microsoft.VisualBasic.Strings.Len(s); i++) {
                    // While the flag is set, separators are passed over and the flag stays set. So
                    // in "o'-b" both the "o" and the "b" are capitalised.
                    if (ReplaceIt) {
                        // if prior char is a space or hypen then its not first letter
                        if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(Microsoft.VisualBasic.Strings.Mid(Microsoft.VisualBasic.CompilerServices.Conversions.ToString(s), i, 1), " ", false) == 0
                            | Microsoft.VisualBasic.CompilerServices.Operators.CompareString(Microsoft.VisualBasic.Strings.Mid(Microsoft.VisualBasic.CompilerServices.Conversions.ToString(s), i, 1), ".", false) == 0
                            | Microsoft.VisualBasic.CompilerServices.Operators.CompareString(Microsoft.VisualBasic.Strings.Mid(Microsoft.VisualBasic.CompilerServices.Conversions.ToString(s), i, 1), "-", false) == 0
                            | Microsoft.VisualBasic.CompilerServices.Operators.CompareString(Microsoft.VisualBasic.Strings.Mid(Microsoft.VisualBasic.CompilerServices.Conversions.ToString(s), i, 1), "'", false) == 0
                            | Microsoft.VisualBasic.CompilerServices.Operators.CompareString(Microsoft.VisualBasic.Strings.Mid(Microsoft.VisualBasic.CompilerServices.Conversions.ToString(s), i, 1), ",", false) == 0) {
                            // keep it like it is
                            ReplaceIt = true;
                        }
                        else {
                            // The first non-separator clears the flag, so the letters after it
                            // fall to the lower-case branch until the next separator.
                            ReplaceIt = false;
                            // make sure its caps
                            Dt = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(s);
                            // MidStmtStr overwrites the single character at position i in Dt. Dt
                            // is only scratch here, after its earlier use as the debug message.
                            Microsoft.VisualBasic.CompilerServices.StringType.MidStmtStr(ref Dt, i, 1, Microsoft.VisualBasic.Strings.UCase(Microsoft.VisualBasic.Strings.Mid(Microsoft.VisualBasic.CompilerServices.Conversions.ToString(s), i, 1)));
                            s = Dt;
                        }
                    }
                    else if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(Microsoft.VisualBasic.Strings.Mid(Microsoft.VisualBasic.CompilerServices.Conversions.ToString(s), i, 1), " ", false) == 0
                        | Microsoft.VisualBasic.CompilerServices.Operators.CompareString(Microsoft.VisualBasic.Strings.Mid(Microsoft.VisualBasic.CompilerServices.Conversions.ToString(s), i, 1), ".", false) == 0
                        | Microsoft.VisualBasic.CompilerServices.Operators.CompareString(Microsoft.VisualBasic.Strings.Mid(Microsoft.VisualBasic.CompilerServices.Conversions.ToString(s), i, 1), "-", false) == 0
                        | Microsoft.VisualBasic.CompilerServices.Operators.CompareString(Microsoft.VisualBasic.Strings.Mid(Microsoft.VisualBasic.CompilerServices.Conversions.ToString(s), i, 1), "'", false) == 0
                        | Microsoft.VisualBasic.CompilerServices.Operators.CompareString(Microsoft.VisualBasic.Strings.Mid(Microsoft.VisualBasic.CompilerServices.Conversions.ToString(s), i, 1), ",", false) == 0) {
                        // if this character is a space then the next character should be upper case for the first letter of the next name
                        // allow for MacDonald etc
                        ReplaceIt = true;
                    }
                    else {
                        // A letter in the middle of a word is lowered. For example, "BRIEN" after
                        // "O'" becomes "Brien".
                        ReplaceIt = false;
                        Dt = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(s);
                        Microsoft.VisualBasic.CompilerServices.StringType.MidStmtStr(ref Dt, i, 1, Microsoft.VisualBasic.Strings.LCase(Microsoft.VisualBasic.Strings.Mid(Microsoft.VisualBasic.CompilerServices.Conversions.ToString(s), i, 1)));
                        s = Dt;
                    }
                }
                // Only here is the changed text copied into the result. An empty input never
                // reaches this line.
                NameConformRet = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(s);
            }
            return NameConformRet;
        }
        /// <summary>
        /// Turns tabs, CR and LF into spaces, breaks the text on spaces, and joins the non-empty
        /// pieces with one space each, then trims the result. For example, "A\t\tB  C" becomes "A B
        /// C". It overwrites the shared CommonM.iFlds as it runs.
        /// </summary>
        public static string RemoveExtraWhiteSpaces(ref object pName) {
            int i;
            // The result is first set to the raw input converted to a string, and it is replaced
            // by the cleaned text at the end.
            string RemoveExtraWhiteSpacesRet = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(pName);
            string nameS = Microsoft.VisualBasic.Strings.Replace(Microsoft.VisualBasic.Strings.Replace(Microsoft.VisualBasic.Strings.Replace(Microsoft.VisualBasic.CompilerServices.Conversions.ToString(pName), "\t", " ", 1, -1, Microsoft.VisualBasic.CompareMethod.Binary), "\r", " ", 1, -1, Microsoft.VisualBasic.CompareMethod.Binary), "\n", " ", 1, -1, Microsoft.VisualBasic.CompareMethod.Binary); // occaisonally a qb name truncate could truncate a character aftet a cr or lf char has been used then qb was saving a dumb name with the cr or lf
            // Collapsing runs of three and then two spaces shortens long gaps but does not always
            // leave single spaces. For example, five spaces become three and then two, and the
            // empty pieces from the split below remove what is left.
            nameS = Microsoft.VisualBasic.Strings.Replace(nameS, Microsoft.VisualBasic.Strings.Space(3), Microsoft.VisualBasic.Strings.Space(1), 1, -1, Microsoft.VisualBasic.CompareMethod.Binary);
            nameS = Microsoft.VisualBasic.Strings.Replace(nameS, Microsoft.VisualBasic.Strings.Space(2), Microsoft.VisualBasic.Strings.Space(1), 1, -1, Microsoft.VisualBasic.CompareMethod.Binary);
            // Split returns a string array held in an object, so each element is read through
            // late-bound indexing.
            object nameObj = Microsoft.VisualBasic.Strings.Split(nameS, " ", -1, Microsoft.VisualBasic.CompareMethod.Binary);
            // The upper bound of the pieces is written to the shared CommonM.iFlds and also drives
            // the loop. For example, "A  B" splits into "A", "" and "B", giving an upper bound of
            // 2.
            CommonM.iFlds = checked((short)Microsoft.VisualBasic.Information.UBound((System.Array)nameObj, 1));
            string str1;
            str1 = "";
            int ndxFor = CommonM.iFlds;
            for (i = 0; i <= ndxFor; i = checked(i + 1))
            {
                // Empty pieces come from neighbouring spaces or from a leading or trailing space,
                // and they are skipped.
                if (Microsoft.VisualBasic.Strings.Len(System.Runtime.CompilerServices.RuntimeHelpers.GetObjectValue(Microsoft.VisualBasic.CompilerServices.NewLateBinding.LateIndexGet(nameObj, new object[] {
                i
                }, null))) > 0) {
                    // Each kept piece gets one trailing space. The extra space at the very end is
                    // removed by the Trim below.
                    str1 = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(Microsoft.VisualBasic.CompilerServices.Operators.ConcatenateObject(Microsoft.VisualBasic.CompilerServices.Operators.ConcatenateObject(str1, Microsoft.VisualBasic.CompilerServices.NewLateBinding.LateIndexGet(nameObj, new object[] {
                    i
                    }, null)), " "));
                }
            }
            nameS = Microsoft.VisualBasic.Strings.Trim(str1);
            RemoveExtraWhiteSpacesRet = nameS;
            // strip any paragraph marks or line ends
            return RemoveExtraWhiteSpacesRet;
        }
        public static bool UseOldTaxModule(ref string pPrice, ref string pAmt, ref object pAddObj, ref object pOrLineObj, ref object pLineObj, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pOutReason) {
            bool retB = default;
            return retB;
        }
        /// <summary>
        /// Maps an IIF item type code, compared without regard to case, to the SDK item type and
        /// the matching return object name. An unknown code returns -1 and leaves pOutObjType as it
        /// was.
        /// </summary>
        public static Intuit.Ipp.Data.ItemTypeEnum GetORIRfromInvType(ref string pType, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pOutObjType) {
            // The result starts as the cast value -1 and keeps it when no code matches.
            Intuit.Ipp.Data.ItemTypeEnum GetORIRfromInvTypeRet = (Intuit.Ipp.Data.ItemTypeEnum)( -1);
            // Upper-casing first makes the match case-insensitive. For example, "serv" gives
            // Service with "ItemServiceRet". Each code must still match in full, so "SERVICE"
            // matches nothing.
            string typeS = Microsoft.VisualBasic.Strings.UCase(pType);
            if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(typeS, "INVENTORY", false) == 0) {
                GetORIRfromInvTypeRet = Intuit.Ipp.Data.ItemTypeEnum.Inventory;
                pOutObjType = "ItemInventoryRet";
            } else if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(typeS, "PART", false) == 0) {
                GetORIRfromInvTypeRet = Intuit.Ipp.Data.ItemTypeEnum.NonInventory;
                pOutObjType = "ItemNonInventoryRet";
            } else if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(typeS, "SERV", false) == 0) {
                GetORIRfromInvTypeRet = Intuit.Ipp.Data.ItemTypeEnum.Service;
                pOutObjType = "ItemServiceRet";
            } else if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(typeS, "OTHC", false) == 0) {
                GetORIRfromInvTypeRet = Intuit.Ipp.Data.ItemTypeEnum.OtherCharge;
                pOutObjType = "ItemOtherChargeRet";
            } else if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(typeS, "PMT", false) == 0) {
                GetORIRfromInvTypeRet = Intuit.Ipp.Data.ItemTypeEnum.Payment;
                pOutObjType = "ItemPaymentRet";
            } else if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(typeS, "DISC", false) == 0) {
                GetORIRfromInvTypeRet = Intuit.Ipp.Data.ItemTypeEnum.Discount;
                pOutObjType = "ItemDiscountRet";
            } else if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(typeS, "SUBT", false) == 0) {
                GetORIRfromInvTypeRet = Intuit.Ipp.Data.ItemTypeEnum.Subtotal;
                pOutObjType = "ItemSubtotalRet";
            } else if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(typeS, "GRP", false) == 0) {
                GetORIRfromInvTypeRet = Intuit.Ipp.Data.ItemTypeEnum.Group;
                pOutObjType = "ItemGroupRet";
            } else if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(typeS, "COMPTAX", false) == 0) {
                GetORIRfromInvTypeRet = Intuit.Ipp.Data.ItemTypeEnum.Tax;
                pOutObjType = "ItemSalesTaxRet";
            } else if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(typeS, "STAX", false) == 0) {
                // Note the pairing: "STAX" gives the tax group type, and "COMPTAX" above gives the
                // single tax type.
                GetORIRfromInvTypeRet = Intuit.Ipp.Data.ItemTypeEnum.TaxGroup;
                pOutObjType = "ItemSalesTaxGroupRet";
            } else if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(typeS, "FIXEDASSET", false) == 0) {
                GetORIRfromInvTypeRet = Intuit.Ipp.Data.ItemTypeEnum.FixedAsset;
                pOutObjType = "ItemFixedAssetRet";
            } else if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(typeS, "ASSEMBLY", false) == 0) {
                GetORIRfromInvTypeRet = Intuit.Ipp.Data.ItemTypeEnum.Assembly;
                pOutObjType = "ItemInventoryAssemblyRet";
            }
            return GetORIRfromInvTypeRet;
        }

        /// <summary>
        /// Searches the lines of the current transaction, from 1 to RecsThisTrnsNdx, for the first
        /// split whose extra field is "AUTOSTAX". It returns that line's index. The result is -9
        /// when there are no records, and -10 when there are records but no match, in which case
        /// pOutFlds is set to null.
        /// </summary>
        public static int GetAutoSTAXFromInTRNS([System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("\t")] string pDLM, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pOutInvItem, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue(null)] ref string[] pOutFlds, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue(-6)] ref int pOutIFlds, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue(null)] ref short[] pOutNdxAR, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pOutReason) {
            int retI;
            int i;
            string invStr = "";
            string lReason;

            // Both outputs start at -9. That value is what the caller gets when the gate below is
            // not passed.
            retI = -9;
            pOutIFlds = -9;

            // The gate tests AllRecsPtr and AllRecsAR, but the loop itself reads RecsThisTrnsAR up
            // to RecsThisTrnsNdx. Index 0 of that array is never examined.
            if (AllRecsPtr > 0 && !(AllRecsAR is null)) {
                int ndxFor1 = 1;
                int ndxTo = RecsThisTrnsNdx;
                i = ndxFor1;
                for (; i <= ndxTo; i = checked(i + 1)) {
                    // pOutFlds is overwritten with each line in turn, split on pDLM, which is a
                    // tab by default. On a match it therefore holds the matching line.
                    pOutFlds = Microsoft.VisualBasic.Strings.Split(RecsThisTrnsAR[i], pDLM, -1, Microsoft.VisualBasic.CompareMethod.Binary);
                    lReason = "";
                    // Reads the EXTRA column through the split index array sNdxAR. The found flag
                    // goes into the shared CommonM.B, so an earlier value of B is lost.
                    CommonM.GetIfThere(ref invStr, CommonHeaderM.sNdxAR, CommonHeaderM.pgmfEXTRA, pOutFlds, true, 0, ref CommonM.B, true, ref lReason);
                    // The comparison is exact and case-sensitive, so only "AUTOSTAX" in upper case
                    // counts.
                    if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(invStr, "AUTOSTAX", false) == 0) {
                        // found one
                        // this is a real kludge to counter the delayed addition of ASSET & SUBTO
                        if (System.Array.IndexOf<string>(HdrNamesAR, "SPL") < 0) {
                            // When the header names have no "SPL" entry, DoCommonDefHdr rebuilds
                            // sNdxAR from this line. The line index goes in by ref, and any change
                            // to it is copied back into i, so the returned index follows it.
                            short hdrNdx = checked((short)i);
                            FormMain.DoCommonDefHdr(ref CommonHeaderM.sNdxAR, ref pOutFlds, ref hdrNdx, ref pOutReason);
                            i = hdrNdx;
                        }

                        // CopyArray takes a separate copy, so later rebuilds of sNdxAR do not
                        // change the saved AUTOSTAX mapping.
                        CommonHeaderM.AutoSTAXNdxAR = (short[])Microsoft.VisualBasic.Compatibility.VB6.Support.CopyArray(CommonHeaderM.sNdxAR);
                        lReason = "";
                        // The item name of the matching line is returned through pOutInvItem, read
                        // with the same index array that was just saved.
                        CommonM.GetIfThere(ref pOutInvItem, CommonHeaderM.sNdxAR, CommonHeaderM.pgmfInvItem, pOutFlds, false, 0, ref CommonM.B, true, ref lReason);
                        // pOutIFlds is the upper bound of the split line. For example, a line of
                        // 12 fields gives 11.
                        pOutIFlds = Microsoft.VisualBasic.Information.UBound(pOutFlds, 1);
                        // The returned value is a position in RecsThisTrnsAR, counted from 1.
                        retI = i;
                        return retI;
                    }
                }

                // not found
                retI = -10;
                // On the not-found path the split row is cleared, so callers cannot mistake the
                // last line scanned for a match.
                pOutFlds = null;
            }
            return retI;
        }

        /// <summary>
        /// Turns a service status or error into a readable message. The default result is the
        /// global error number and description. Status-message matches take priority, then an empty
        /// pErd, then only negative error numbers while QBOE is active. Any other case keeps the
        /// default. Errors inside this method are caught and kept in CommonM.
        /// </summary>
        public static string QBGetEnglishMsg(string pStatusMsg, int pStatusCode = 0, string pStatusSeverity = "", int pErn = 0, string pErd = "", bool pDoMsg = false, string pMsgYesNo = "Hit YES to continue, NO to terminate, Cancel to cancel operation", Microsoft.VisualBasic.MsgBoxStyle pVBYesNo = Microsoft.VisualBasic.MsgBoxStyle.YesNoCancel, short pTermOn = -8)
        {
            // The default text is built from the global error number and description as they stand
            // on entry, and it is returned whenever no branch replaces it.
            string QBGetEnglishMsgRet = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(CommonM.Ern) + " " + CommonM.Erd;

            int lErn;
            string lErd;
            int pStatusCodeWorking;
            string pStatusSeverityWorking;
            string pStatusMsgWorking;
            string ProblemFile;
            string debugMsg;
            string errMsg;
            string msgYesNo;
            Microsoft.VisualBasic.MsgBoxStyle msgStyle;
            short termOn;
            short dbgLevel;
            bool dbgB1;
            bool dbgB2;
            bool dbgB3;
            bool errB1;
            bool errB2;
            bool errB3;
            bool errB4;

            // lErn comes from the global CommonM.Ern, not from pErn, so the negative-number test
            // below ignores the pErn argument.
            lErn = CommonM.Ern;
            lErd = CommonM.Erd;
            pStatusCodeWorking = pStatusCode;
            pStatusMsgWorking = pStatusMsg;
            pStatusSeverityWorking = pStatusSeverity;
            // Resets the VB Err object so the catch block reflects only an error raised in this
            // call.
            Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
            try
            {
                // pErn appears only in this debug text.
                debugMsg = "QuickBooks Get English msg Entered Status Msg=" + pStatusMsg + " StatusCode=" + Microsoft.VisualBasic.CompilerServices.Conversions.ToString(pStatusCode) + " Ern=" + Microsoft.VisualBasic.CompilerServices.Conversions.ToString(pErn) + " erd=" + pErd;
                dbgLevel = 5; dbgB1 = false; dbgB2 = true; dbgB3 = true;
                CommonM.fnDebug(ref debugMsg, ref dbgLevel, ref dbgB1, ref dbgB2, ref dbgB3);

                // When this form option is checked, none of the branches run and the default text
                // is returned.
                if (FormInternal.chkDontUseQBEnglishMsg.Checked)
                {
                    // WIll never hit because QBMsg is no longer called after ErrLogHandling is c alled
                }
                else if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(pStatusMsgWorking, "", false) != 0)
                {
                    // Both phrases must appear, and Contains is case-sensitive. A non-empty status
                    // message that matches neither phrase keeps the default text, and the pErd
                    // branches are not tried.
                    if (pStatusMsgWorking.Contains("Only QuickBooks can make deposit") && pStatusMsgWorking.Contains("Undeposited Funds"))
                        QBGetEnglishMsgRet = "QuickBooks does not allow this type of transaction. \r\n"
                        + "Deposits from Undeposited funds must be done via a link to a Receive Payment or similar transaction" + "\r\n\r\n" + pStatusMsgWorking;
                    else if (pStatusMsgWorking.Contains("The given record number is not in the Payments to Deposit list")) {
                        // The original status text is appended after the explanation so that the
                        // details are not lost.
                        QBGetEnglishMsgRet = "The Payment may have already been made for this deposit. \r\n"
                        + pStatusMsgWorking;
                    }
                }
                else if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(pErd, "", false) == 0)
                {
                    // This branch uses the global qbCommon status values, not the parameters
                    // passed in.
                    QBGetEnglishMsgRet = "QuickBooks Error " + Microsoft.VisualBasic.CompilerServices.Conversions.ToString(qbCommon.StatusCode) + " " + qbCommon.StatusMessage;
                }
                else
                {
                    // Positive or zero error numbers keep the default text.
                    if (lErn < 0)
                    {
                        // Without QBOE active, negative error numbers also keep the default text.
                        if (qbCommon.DoingQBOE)
                        {
                            // This test is case-insensitive because pErd is upper-cased first,
                            // unlike the Contains test on the unexpected-tag branch, which is
                            // exact.
                            if (Microsoft.VisualBasic.Strings.InStr(Microsoft.VisualBasic.Strings.UCase(pErd), "PROBLEM COMMUNICAT", Microsoft.VisualBasic.CompareMethod.Binary) > 0)
                            {
                                QBGetEnglishMsgRet = "QuickBooks Online catch all error. This can be do to many different things including Internet or QuickBooks Online problems" + "\r\n\r\n" + "You might want to check the QuickBooks Online log - qboexmlrp.log in C:\\ProgramData\\Intuit\\QuickBooks. Try opening it now? " + "\r\n\r\n" + "Go to the bottom" + "\r\n\r\n";
                                // With pDoMsg false the text is only written to the debug log, and
                                // the user sees no prompt.
                                if (pDoMsg) { 
                                    errMsg = "ERROR" + Microsoft.VisualBasic.CompilerServices.Conversions.ToString('\t') + QBGetEnglishMsgRet;
                                    errB1 = false;
                                    errB2 = false;
                                    errB3 = true;
                                    errB4 = true;
                                    // This branch uses the caller's prompt text, style and
                                    // terminate setting. The unexpected-tag branch uses fixed
                                    // values instead.
                                    ErrLogHandling.DoErrorsNoReturnCancel(ref QBGetEnglishMsgRet, ref errMsg, ref pMsgYesNo, ref pVBYesNo, ref pTermOn, ref errB1, ref errB2, ref errB3, ref errB4);
                                    // Yes opens the log in Notepad, if the log exists.
                                    if (CommonM.retB == (int)Microsoft.VisualBasic.MsgBoxResult.Yes)
                                    {
                                        // ProgramData is joined by plain concatenation, so it must
                                        // end with a path separator.
                                        ProblemFile = OSCommon.ProgramData + @"Intuit\QuickBooks\qboexmlrp.log";
                                        if (!IIFImporterQBO.My.MyProject.Computer.FileSystem.FileExists(ProblemFile))
                                        {
                                            // A missing log file only produces an informational
                                            // box, and the translated text is still returned.
                                            Microsoft.VisualBasic.Interaction.MsgBox("Not found " + ProblemFile);
                                        }
                                        else
                                        {
                                            // Shell returns the process id of the started program,
                                            // and that id overwrites the shared CommonM.retB.
                                            CommonM.retB = Microsoft.VisualBasic.Interaction.Shell("Notepad.exe \"" + ProblemFile + "\"", Microsoft.VisualBasic.AppWinStyle.NormalFocus);
                                        }
                                    }
                                }
                                else
                                {
                                    dbgLevel = 5; dbgB1 = false; dbgB2 = true; dbgB3 = true;
                                    CommonM.fnDebug(ref QBGetEnglishMsgRet, ref dbgLevel, ref dbgB1, ref dbgB2, ref dbgB3);
                                }

                            }
                            else if (pErd.Contains("QBXMLRoot: unexpected tag"))
                            {
                                // Same catch-all text as the communication-problem branch.
                                QBGetEnglishMsgRet = "QuickBooks Online catch all error. This can be do to many different things including Internet or QuickBooks Online problems" + "\r\n\r\n" + "You might want to check the QuickBooks Online log - qboexmlrp.log in C:\\ProgramData\\Intuit\\QuickBooks. Try opening it now? " + "\r\n\r\n" + "Go to the bottom" + "\r\n\r\n";
                                // The same prompt-and-open-log flow follows as above, except that
                                // the prompt settings are fixed.
                                if (pDoMsg) { 
                                    errMsg = "ERROR" + Microsoft.VisualBasic.CompilerServices.Conversions.ToString('\t') + QBGetEnglishMsgRet;
                                    // Fixed YesNo style and terminate code, whatever the caller
                                    // passed in.
                                    msgYesNo = "Hit YES to continue, NO to terminate, Cancel to cancel operation";
                                    msgStyle = Microsoft.VisualBasic.MsgBoxStyle.YesNo;
                                    termOn = 7;
                                    errB1 = false;
                                    errB2 = false;
                                    errB3 = true;
                                    errB4 = true;
                                    // The answer is read back from CommonM.retB on the next line.
                                    ErrLogHandling.DoErrorsNoReturnCancel(ref QBGetEnglishMsgRet, ref errMsg, ref msgYesNo, ref msgStyle, ref termOn, ref errB1, ref errB2, ref errB3, ref errB4);

                                    // Only Yes opens the log. No and any other answer just return
                                    // the translated text.
                                    if (CommonM.retB == (int)Microsoft.VisualBasic.MsgBoxResult.Yes)
                                    {
                                        ProblemFile = OSCommon.ProgramData + @"Intuit\QuickBooks\qboexmlrp.log";
                                        if (!IIFImporterQBO.My.MyProject.Computer.FileSystem.FileExists(ProblemFile))
                                        {
                                            Microsoft.VisualBasic.Interaction.MsgBox("Not found " + ProblemFile);
                                        }
                                        else
                                        {
                                            CommonM.retB = Microsoft.VisualBasic.Interaction.Shell("Notepad.exe \"" + ProblemFile + "\"", Microsoft.VisualBasic.AppWinStyle.NormalFocus);
                                        }
                                    }
                                }
                                else
                                {
                                    // Without pDoMsg the text only goes to the debug log.
                                    dbgLevel = 5; dbgB1 = false; dbgB2 = true; dbgB3 = true;
                                    CommonM.fnDebug(ref QBGetEnglishMsgRet, ref dbgLevel, ref dbgB1, ref dbgB2, ref dbgB3);
                                }
                            }
                        }
                    }
                }
            }
            catch (System.Exception ex)
            {
                // Makes Err reflect the exception, so the number and description stored next
                // describe it.
                Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
                CommonM.Ern = Microsoft.VisualBasic.Information.Err().Number;
                CommonM.Erd = Microsoft.VisualBasic.Information.Err().Description;
                CommonM.Msg = "QuickBooks Get English Msg Err=" + Microsoft.VisualBasic.CompilerServices.Conversions.ToString(CommonM.Ern) + " " + CommonM.Erd;
                // The method still returns normally, with whatever text the result held before the
                // exception.
                Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
            }
            // The message text is always returned. Any prompt has already been shown by this point
            // when pDoMsg is set.
            return QBGetEnglishMsgRet;
        }

        /// <summary>
        /// Adds a cheque for the current TheName, TheDate, TheRefNo and TheAmt. The name must
        /// resolve to an entity first. When it does not, the user is prompted to fix the name and
        /// the method returns false. The account is found from the ACCNT field, and acct stays
        /// empty when the lookup finds nothing.
        /// </summary>
        public static bool CheckAddSubIIF([System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pOutReason)
        {
            bool retB = false;

            object accountRef = null;
            object entityObj;
            string acct;
            string accountID;
            string trnsType;
            string sS, s, tS, extraS;
            string printS = null;
            string addrS;
            string sendToWhich;
            bool isP = false;
            bool nameOk = true;
            bool fndB;

            string openPath = "";
            string openReturn = "";
            bool openB1 = true;
            bool openB2 = false;
            string openS = "";
            bool openB3 = false;
            string lReason = "";
            string severity;
            string msgYesNo;
            Microsoft.VisualBasic.MsgBoxStyle msgStyle;
            short termOn;
            short checkID;
            bool errB1, errB2, errB3, errB4;
            string queryS;
            int queryI;
            Microsoft.VisualBasic.Collection queryCol;
            short dbgLevel;
            bool dbgB1, dbgB2, dbgB3;

            // Opens the connection before any lookup. All the arguments are local scratch values.
            qbCommon.QBOpen(openPath, ref openReturn, ref openB1, ref openB2, ref openS, ref openB3, true, ref lReason);

            // These locals are the outputs and inputs passed to the entity query and the cheque
            // add. They start empty so that a lookup that finds nothing sends empty values.
            trnsType = "";
            sS = "";
            extraS = "";
            tS = "";
            accountID = "";
            acct = "";

            fndB = false;
            // sS receives the ACCNT text of the current transaction row. It is also passed on to
            // CheckAddSub further down.
            CommonM.GetFldTrnsNdxIfThere(ref sS, CommonHeaderM.pgmfACCNT, false, ref fndB);
            lReason = "";
            // The index points into AccountIDAR. It is stored in the shared ThisAccntNdx, so code
            // that runs later also sees it.
            QBOAPIV3VS2010.QBAPIV3Cl.ThisAccntNdx = qbCommon.GetAccntNdx(sS, "", "true", ref lReason);
            // Any negative index leaves acct empty, and the cheque is then sent without an account
            // ID.
            if (QBOAPIV3VS2010.QBAPIV3Cl.ThisAccntNdx > -1)
                acct = QBOAPIV3VS2010.QBAPIV3Cl.AccountIDAR[QBOAPIV3VS2010.QBAPIV3Cl.ThisAccntNdx];
            // An empty name skips the lookup. nameOk stays true, so the cheque is still attempted,
            // with "No Name" in pOutReason.
            if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(TheName, "", false) != 0) {
                entityObj = null;
                lReason = "";
                queryS = "";
                queryI = 0;
                queryCol = null;
                // The query fills accountRef, entityObj, trnsType and accountID for the name.
                // accountID and trnsType then flow into CheckAddSub.
                if (!qbCommon.aQBCom.EntityQuerySub(TheName, "", "", ref accountRef, ref entityObj, ref trnsType, ref lReason, ref accountID, false, true, ref queryS, ref queryI, ref queryCol, ref pOutReason)) {
                    // The query's own reason text is replaced with this message before the prompt
                    // is shown.
                    pOutReason = "Name (" + TheName + ") not found in " + CommonM.AccntAP;
                    severity = "ERROR";
                    msgYesNo = "Hit YES to Fix, NO to Skip, Cancel to STOP Import";
                    msgStyle = Microsoft.VisualBasic.MsgBoxStyle.YesNoCancel;
                    termOn = 7;
                    errB1 = false;
                    errB2 = false;
                    errB3 = true;
                    checkID = 1;
                    errB4 = true;
                    // The prompt offers Fix, Skip or Stop. Whatever the answer, nameOk becomes
                    // false and the method returns false after the exit log.
                    ErrLogHandling.DoErrorsNoReturnStdFix(ref pOutReason, ref severity, ref msgYesNo, ref msgStyle, ref termOn, ref errB1, ref errB2, ref errB3, ref checkID, ref errB4);
                    nameOk = false;
                }
            }
            else
                pOutReason = "No Name";

            // Only a resolved name, or an empty one, reaches the line list, address and add steps.
            if (nameOk) {
                // The shared line list is emptied, or created, before each cheque, so lines from
                // an earlier transaction are not carried over.
                if (qbCommon.IPPLineAR != null && qbCommon.IPPLineAR.Count > 0)
                    qbCommon.IPPLineAR.Clear();
                else if (qbCommon.IPPLineAR == null)                
                    qbCommon.IPPLineAR = new System.Collections.Generic.List<Intuit.Ipp.Data.Line> ();

                // Selects the billing address and starts with an empty address string.
                sendToWhich = "B";
                addrS = "";
                // Continues when the address build succeeds, or when the prompt result is anything
                // other than 2 (Cancel).
                if (GetCommonAddrArray(ref sendToWhich, ref CommonM.BAddrAR, ref iAd, ref printS, ref CommonHeaderM.pgmfADDR1, ref CommonHeaderM.pgmfFName, CommonHeaderM.TrnsFlds, CommonHeaderM.tNdxAR, ref addrS,
                    ref pOutReason) || CommonM.retB != (int)Microsoft.VisualBasic.MsgBoxResult.Cancel) {
                    // s is the to-print text passed to CheckAddSub. It stays empty except in the
                    // case where nothing asks for printing.
                    s = "";
                    // This overwrites printS, which the address call above may have set, with the
                    // TOPRINT column. The found flag goes into the shared CommonM.B3.
                    CommonM.GetFldTrnsNdxIfThere(ref printS, CommonHeaderM.pgmfTOPRINT, true, ref CommonM.B3);
                    // The to-print value is taken from TOPRINT when it starts with Y, T or 1, and
                    // otherwise from the form option. When neither is set, "--NONE--" is sent.
                    if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(printS, "", false) != 0) {
                        s = "";
                        // StartsWith is case-sensitive. For example, "Yes", "TRUE" and "1" set
                        // printing, but "yes" or "N" do not.
                        if (printS.StartsWith("Y") | printS.StartsWith("T") | printS.StartsWith("1"))
                            isP = true;
                        else
                            isP = false;
                    }
                    else if (IIFImporterQBO.My.MyProject.Forms.frmMain.chkSetToPrint.Checked) {
                        // Used only when the row has no TOPRINT value and the form option is
                        // checked.
                        s = "";
                        isP = true;
                    }
                    else {
                        // Sent when neither the column nor the form asks for printing. isP stays
                        // false.
                        s = "--NONE--";
                    }
                    fndB = false;
                    // The memo is read into the shared qbCommon.Memo, which is passed by ref to
                    // the add call.
                    CommonM.GetFldTrnsNdxIfThere(ref qbCommon.Memo, CommonHeaderM.pgmfMEMO, false, ref fndB);
                    lReason = "";
                    entityObj = null;
                    // The duplicate check is turned on when either the warn or the info option for
                    // duplicate cheques is selected.
                    if (!qbCommon.aQBCom.CheckAddSub(ref TheName, ref TheDate, accountID, trnsType, ref TheRefNo, ref CommonM.BAddrAR, ref qbCommon.Memo, qbCommon.ClassName, ref tS, ref sS, ref acct, extraS, ref lReason, ref isP, s, ref entityObj, TheAmt, ref qbCommon.CheckAdd,
                        IIFImporterQBO.My.MyProject.Forms.frmMain.optDupChecksWarn.Checked || IIFImporterQBO.My.MyProject.Forms.frmMain.optDupChecksInfo.Checked, null, ref pOutReason)) {
                        // The record number and the add routine's own reason are kept in the
                        // message shown to the user.
                        pOutReason = "Failed to add check for name=" + TheName + " Record#=" + Microsoft.VisualBasic.CompilerServices.Conversions.ToString(CommonM.InCntWorkingOn) + " " + pOutReason;
                        severity = "ERROR";
                        msgYesNo = "Hit YES to continue, NO to terminate, Cancel to cancel operation";
                        msgStyle = Microsoft.VisualBasic.MsgBoxStyle.YesNoCancel;
                        termOn = 7;
                        errB1 = false;
                        errB2 = false;
                        errB3 = true;
                        checkID = 1;
                        errB4 = true;
                        // This is the cancel variant of the error prompt. Whatever the answer, the
                        // method returns false.
                        ErrLogHandling.DoErrorsNoReturnStdCancel(ref pOutReason, ref severity, ref msgYesNo, ref msgStyle, ref termOn, ref errB1, ref errB2, ref errB3, ref checkID, ref errB4);
                    }
                    else
                        retB = true;
                }
            }
            // The exit log is written on every path. It records the result, the reason, the name
            // and the entity type found by the query.
            lReason = "Check Add Sub Exit " + Microsoft.VisualBasic.CompilerServices.Conversions.ToString(retB) + " " + pOutReason + " name=" + TheName + " Type=" + trnsType;
            dbgLevel = 5; dbgB1 = false; dbgB2 = true; dbgB3 = true;
            CommonM.fnDebug(ref lReason, ref dbgLevel, ref dbgB1, ref dbgB2, ref dbgB3);
            // True only when CheckAddSub succeeded. Every other path returns false.
            return retB;
        }
    }
}
