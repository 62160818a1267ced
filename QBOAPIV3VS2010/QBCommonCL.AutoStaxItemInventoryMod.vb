' Validates a transaction's sales tax against the stored tax item and records it on the
' transaction, and separately updates an inventory item in QuickBooks Online. DoAutoStax works out
' the customer, looks up the shared Item in SalesTaxItemsAR and compares the given rate and amount
' with the stored rate and with rate times pre-tax total. The outcome is one of three: it names
' the tax item, it names ZeroSalesTaxName, or it appends a line carrying the tax amount. It reads
' class-wide state (Item, Desc, TheName, DoingQBOE, InCnt and the customer and tax collections),
' which must be loaded first.
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.Utility
Imports Intuit.Ipp.LinqExtender
Imports System.Security.Cryptography.X509Certificates
Imports System.Xml.Serialization
Imports System.Xml
Imports System.Web
Imports Intuit.Ipp.DataService

Partial Public Class QBCommonCL



#Region "Items or Products"

    ''' <summary>
    ''' Returns True only when the tax item, or the zero-rate name with a zero rate, is set on
    ''' pAddObj; error reports and the appended-line path leave the result False, with pOutReason
    ''' holding the last message. pAmt is the tax amount with the opposite sign to the line it
    ''' produces, pPrice a rate with an optional percent sign, and pTrnsTotalAmt the total including
    ''' tax.
    ''' </summary>
    Function DoAutoStax(ByRef pAddObj As Object, ByRef pOrLineObj As Object, ByRef pLineObj As Object, ByRef pPrice As Object, ByRef pAmt As Object, ByRef pTrnsTotalAmt As Object, ByRef pOutrItemNdx As Object, Optional ByRef pOutReason As String = "") As Boolean

        Dim rtnval As Boolean
        Dim Temp6 As String
        Dim J, S3, B3, N2 As Double
        Dim Temp14 As String
        Dim TmpSTaxRt, TmpSTaxAmt As Double
        Dim TmpNetTrnsAmt, TmpSubTotAmt As Double
        Dim TmpTrnsTotalAmt As Double
        Dim I, L, M As Integer
        Dim TheZeroRateItem As String

        On Error GoTo ErrorHandler
        TmpTrnsTotalAmt = Val(pTrnsTotalAmt)
        Dim MM As String = UCase(TheName)
        L = 0
        TheZeroRateItem = ""
        ' The count is read with errors ignored, so a missing customer collection leaves L at 0
        ' and the loop below is skipped instead of aborting.
        On Error Resume Next
        Err.Clear()
        L = CustomerCollection.Count
        On Error GoTo ErrorHandler
        If Not DoingQBOE Then
            If L > 0 Then
                For M = 0 To L - 1
                    CustomerRet = CustomerCollection(M + 1) ' Step ONE BASED.
                    Temp14 = UCase(Trim(CustomerRet.FullyQualifiedName))
                    If MM = Temp14 Then
                        TheZeroRateItem = ""
                    End If
                Next M
            End If
        Else
            ' Under QBOE the customer name comes from the transaction's CustomerRef rather than
            ' TheName; a blank name or a failed query is reported and returns False.
            QBGetValFN(pAddObj.CustomerRef, MM, False, False)
            If MM = "" Then
                Msg = "Do Auto Stax, Customer is blank "
                pOutReason = Msg
                DoErrorsNoReturnStd( _
                    Msg, _
                    "ERROR", _
                    "Hit YES to continue, NO to terminate", _
                    4, 7, True, False, True, 1, True, Nothing)
                pOutReason = Msg
                GoTo GetOut
            End If
            ThisCustomerQueriedBol = True
            If Not CustomerQuerySub(MM, "", "", "", "", "", "", "", True, 500, Nothing, False, "", False, ThisCustomerListID, ThisCustomerEditSequence, Nothing, False, "", "", False, "") Then
                Msg = "Customer (" & MM & ") not found"
                pOutReason = Msg
                DoErrorsNoReturn( _
                    Msg, _
                    "ERROR" & vbTab & InCntWorkingOn & vbTab & Msg, _
                    "Hit YES to continue, NO to terminate", _
                    4, 7, False, False, True, 1, True, Nothing)
                pOutReason = Msg
                GoTo GetOut
            End If
            AddCustomerToARFromRet(CustomerRet, CustomerNdx, True, Nothing, True, "", "")
            TheZeroRateItem = ""
            On Error GoTo ErrorHandler
        End If


        ' The tax item search runs only outside QBOE; with DoingQBOE set, control goes straight to
        ' the not-found report below. SalesTaxItemsAR is zero-based while ItemSalesTaxCollection
        ' is one-based, hence I + 1.
        If Not DoingQBOE Then
            For I = 0 To (SalesTaxNdx - 1)
                If UCase(Item) = UCase(SalesTaxItemsAR(I)) Then
                    ItemSalesTaxRet = ItemSalesTaxCollection.Item(I + 1)
                    QBGetVal(ItemSalesTaxRet.UnitPrice, Temp6, False, False, False)
                    ' Both rates become fractions: a stored unit price of 8 gives 0.08, and a
                    ' pPrice of "8%" or "8" also gives 0.08.
                    TmpSTaxRt = Val(Temp6) / 100
                    Temp6 = Temp6 & "%"
                    S3 = Val(Replace(pPrice, "%", ""))
                    S3 = S3 / 100
                    ' Example: pTrnsTotalAmt 108, pAmt -8, pPrice 8%. B3 is 8, the pre-tax total
                    ' is 108 - 8 = 100, and 0.08 * 100 rounds to 8.00, equal to B3, so the check
                    ' below passes; pAmt -9 would be reported.
                    B3 = -Val(pAmt)
                    TmpNetTrnsAmt = (TmpTrnsTotalAmt - B3)
                    TmpSTaxAmt = Math.Round(S3 * TmpNetTrnsAmt, 2)

                    TmpSubTotAmt = (TmpTrnsTotalAmt - TmpNetTrnsAmt) / TmpNetTrnsAmt
                    J = TmpNetTrnsAmt + B3
                    N2 = Math.Round(TmpNetTrnsAmt * S3, 2)
                    ' Only the computed side is rounded to cents, so a tax amount one cent off, or
                    ' given with more than two decimals, is rejected.
                    If B3 <> TmpSTaxAmt Then
                        Msg = "Tax amount (" & pAmt & ") is not = tax rate (" & pPrice & ") * SubTotal (" & TmpNetTrnsAmt & ")"
                        pOutReason = Msg
                        DoErrorsNoReturn( _
                            Msg, _
                            "ERROR" & vbTab & InCntWorkingOn & vbTab & Msg, _
                            "Hit YES to continue, NO to terminate", _
                            4, 7, False, False, True, 1, True, Nothing)
                        pOutReason = Msg
                        GoTo GetOut
                    End If
                    ' When the given rate equals the stored rate and both rate and amount are
                    ' nonzero, the transaction references the tax item directly and returns True
                    ' without a separate line. The equality is on Doubles, so both rates must
                    ' parse to the same value.
                    If Len(TheZeroRateItem) = 0 OrElse TheZeroRateItem = Item Then
                        If S3 = TmpSTaxRt Then
                            If S3 <> 0 Then
                                If Val(pAmt) <> 0 Then
                                    pAddObj.aqb.ItemSalesTaxref.name = Item
                                    rtnval = True
                                    GoTo GetOut
                                End If
                            End If
                        End If
                    End If
                    If N2 <> B3 Then
                        Msg = "Tax Rate Calculations (" & Format(N2, CurrencyPurchaseFormat) & ") do NOT match tax amount (" & B3 & "), rec#=" & InCnt
                        pOutReason = Msg
                        DoErrorsNoReturn( _
                            Msg, _
                            "ERROR" & vbTab & InCntWorkingOn & vbTab & Msg, _
                            "Hit YES to continue, NO to terminate", _
                            4, 7, False, False, True, 1, True, Nothing)
                        pOutReason = Msg
                        GoTo GetOut
                    End If
                    ' Otherwise the zero-rate tax name is set; a zero rate finishes with True
                    ' here, and a nonzero rate goes on to carry the tax as its own line.
                    pAddObj.aqb.ItemSalesTaxref.name = ZeroSalesTaxName
                    If S3 = 0 Then
                        rtnval = True
                        GoTo GetOut
                    End If
                    GoTo MyContinue
                End If
            Next I
        End If
        Msg = "Sales Tax Item (" & Item & ")  was not found in " & AccntAp & ", rec#=" & InCnt
        pOutReason = Msg
        DoErrorsNoReturn( _
            Msg, _
            "ERROR" & vbTab & InCntWorkingOn & vbTab & Msg, _
            "Hit YES to continue, NO to terminate", _
            4, 7, False, False, True, 1, True, Nothing)
        GoTo GetOut
MyContinue:
        ' The line list is picked from the leading letters of the transaction type name, ignoring
        ' case: Inv, SalesR, SalesO or Est. Any other type appends nothing and leaves pOrLineObj
        ' and pLineObj as passed in.
        If UCase(Left(pAddObj.Type.ToString, 3)) = UCase("Inv") Then
            pOrLineObj = pAddObj.ORInvoiceLineAddList.Append
            pLineObj = pOrLineObj.InvoiceLineAdd
        ElseIf UCase(Left(pAddObj.Type.ToString, 6)) = UCase("SalesR") Then
            pOrLineObj = pAddObj.ORSalesReceiptLineAddList.Append
            pLineObj = pOrLineObj.SalesReceiptLineAdd
        ElseIf UCase(Left(pAddObj.Type.ToString, 6)) = UCase("SalesO") Then
            pOrLineObj = pAddObj.ORSalesOrderLineAddList.Append
            pLineObj = pOrLineObj.SalesOrderLineAdd
        ElseIf UCase(Left(pAddObj.Type.ToString, 3)) = UCase("Est") Then
            pOrLineObj = pAddObj.OREstimateLineAddList.Append
            pLineObj = pOrLineObj.EstimateLineAdd
        End If
        L = S3
        If S3 <> 0 Then
            If Len(Item) = 0 Then
                Msg = "Sales tax but no sales item, rec#=" & InCnt
                pOutReason = Msg
                DoErrorsNoReturn( _
                    Msg, _
                    "ERROR" & vbTab & vbTab & Msg, _
                    "Hit YES to continue, NO to terminate", _
                    4, 7, False, False, True, 1, True, Nothing)
                GoTo GetOut
            End If
            MM = Item
            QBSetValFN(pLineObj.ItemRef, MM, False)
            ' The amount is written with its sign reversed, so the -8 from the example becomes an
            ' 8.00 line; an empty pAmt leaves the amount unset.
            If Len(pAmt) > 0 Then
                Temp14 = Format(-Val(pAmt), CurrencyPurchaseFormat)
                QBSetVal(pLineObj.Amount, Temp14, False, False, False, True, False, "")
            End If
            MM = Desc
            QBSetVal(pLineObj.Description, XMLClean2QBFC(MM, False, False, ""), False, False, False, True, False, "")
        End If
' Normal exits meet here to log the result and reason before returning.
GetOut:
        fnDebug("Do Auto STAX exit " & rtnval & " " & pOutReason, 5, False, True, True, False, False)
        DoAutoStax = rtnval
        Exit Function
ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Do Auto STax err=" & Ern & " " & Erd & ", Rec#=" & InCnt
        ' Error 438 (object lacks the property or method) and qbErrNotInVer are logged with the
        ' request XML, then skipped with Resume Next so execution continues after the failing
        ' statement.
        If Ern = qbErrNotInVer Or Ern = 438 Then
            fnDebug("Do Auto Stax Not supported " & RequestMsgSet.ToXMLString(), 5, False, True, True, False, False)
            If MyTesting Then
                Stop
            End If
            Resume Next
        End If
        ' In testing the debugger stops and Resume retries the failing statement.
        If MyTesting Then
            Stop
            Resume
        End If
        ' Any other error is logged and reported, and the function ends without assigning its
        ' result, so it returns False.
        Msg = "Do Auto Stax err=" & Ern & " " & Erd & ", Rec#=" & InCnt
        fnDebug(Msg, 5, False, True, True, False, False)
        pOutReason = Msg
        DoErrorsNoReturn( _
            Msg, _
            "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, _
            "Hit YES to continue, NO to terminate", _
            4, 7, False, False, True, 1, True, Nothing)

    End Function

    Function ItemSalesTaxQuerySub(ByRef pCol As Collection, Optional ByRef pActive As ENActiveStatus = ENActiveStatus.asActiveOnly, Optional ByRef pOutReason As String = "") As Boolean

    End Function

    Function ItemSalesTaxGroupQuerySub(ByRef pCol As Collection, Optional ByRef pActive As ENActiveStatus = ENActiveStatus.asActiveOnly, Optional ByRef pOutReason As String = "") As Boolean

    End Function

    ''' <summary>
    ''' Builds an Item holding only Id and SyncToken from pListID and pEditSequence, then passes it
    ''' with the new field values to aQB.QBAPIItemModSub, whose result is returned. QuickBooks
    ''' Online accepts an update only when the SyncToken matches the entity's current one, so a
    ''' stale pEditSequence makes the update fail.
    ''' </summary>
    Function ItemInventoryModSub(ByVal pListID As String, ByVal pEditSequence As String, Optional ByVal pName As String = "", Optional ByVal pParent As String = "", Optional ByVal pDesc As String = "", Optional ByVal pPrice As String = "", Optional ByVal pAccnt As String = "", Optional ByVal pAccntCOGS As String = vbNullString, Optional ByVal pAccntAsset As String = "", Optional ByVal pTax As String = "", Optional ByRef pOutReason As String = "") As Boolean

        Dim rtnval As Boolean
        Dim ErrRtnVal As Boolean

        ModName = "Item Inventory Mod Sub "
        On Error GoTo ErrorHandler
        pOutReason = ""
        QBOpen("", True, False, "", False, True, "XML", "")
        ItemInventoryMod = New Intuit.Ipp.Data.Item
        ItemInventoryMod.Id = pListID
        ItemInventoryMod.SyncToken = pEditSequence
        rtnval = aQB.QBAPIItemModSub(ItemInventoryMod, Nothing, CType(-3, ItemTypeEnum), pName, pAccnt, Nothing, pAccntCOGS, Nothing, pDesc, Nothing, pPrice, Nothing, pTax, Nothing, Nothing, Nothing, "", Nothing, Nothing, Nothing, Nothing, Nothing, pParent, Nothing, Nothing, Nothing, True, pListID, pEditSequence, pAccntAsset, Nothing, "", pOutReason)
        fnDebug("Item Inventory Mod Sub Exit " & rtnval & " " & pOutReason, 5, False, True, True, False, False)
        Return rtnval
' qbErrNotInVer is skipped with Resume Next; in testing the debugger stops and False is returned;
' otherwise the message is copied to pOutReason, reported, and False returned.
ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = ModName & " err=" & Ern & " " & Erd
        If Err.Number = qbErrNotInVer Then
            Resume Next
        End If
        If MyTesting Then
            Stop
            Return ErrRtnVal
        End If
        If MyTesting Then
            Stop
            Resume
        End If
        pOutReason = Msg
        DoErrorsNoReturn( _
            Msg, _
            "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, _
            "Hit YES to continue, NO to terminate", _
            4, 7, False, False, True, 1, True, Nothing)
        Return ErrRtnVal
    End Function

#End Region

End Class
