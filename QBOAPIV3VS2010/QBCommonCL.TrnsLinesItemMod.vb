' Builds transaction lines and item updates for QuickBooks Online through QBAPIV3Cl and aQB. The
' shipping and discount helpers ask QBAPIV3Cl for a Line and append it to the caller's List(Of
' Line) only when one comes back. The caller then attaches that list to its transaction.
' ItemModSub fills a sparse Item with Id, SyncToken and name, and hands it with the remaining
' fields to aQB.QBAPIItemModSub. Every method logs entry and exit through fnDebug and returns its
' reason in pOutReason.
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.LinqExtender
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.DataService

Partial Public Class QBCommonCL


    ''' <summary>
    ''' Clears pOutReason, logs the customer and date, and returns True. No line is built and pObj
    ''' is left as passed.
    ''' </summary>
    Public Function TrnsSalesTaxLineAddSub(ByRef pObj As Object, ByRef pCust As String, Optional ByRef pDate As String = "", Optional ByRef pItem As String = "", Optional ByRef pQty As String = "", Optional ByRef pPrice As String = "", Optional ByRef pAmt As String = "", Optional ByRef pDesc As String = "", Optional ByRef pDoTax As Object = True, Optional ByRef pPending As String = "", Optional ByRef pShipMethod As String = "", Optional ByRef pTemplate As String = "", Optional ByRef pRep As String = "", Optional ByRef pClass As String = "", Optional ByRef pClassListID As String = "", Optional ByRef pLineClass As String = "", Optional ByRef pLineClassListID As String = "", Optional ByRef pServiceDate As String = "", Optional ByRef pGroup As Object = False, Optional ByRef pAccnt As String = "", Optional ByVal pAllowBlankRefNO As Boolean = False, Optional ByVal pPoNum As String = "", Optional ByRef pOutReason As String = "") As Boolean
        '   Add Tax Line
        Const cProc As String = "TrnsSalesTaxLineAdd"

        Dim ItmC As Integer = 0
        Dim ItmErrJ As Integer = 0
        Dim ItmErrI As Integer = 0
        Dim ItmErrK As Integer = 0
        Dim ItmErrL As Integer = 0
        Dim ItmErrT As String = ""
        Dim ItmAmt As String
        Dim ItmQty As String
        Dim ItmPrice As String
        Dim ItmDesc As String = ""
        Dim ItmNow As String = ""

        ItmAmt = ""
        ItmQty = ""
        ItmPrice = ""

        On Error GoTo Err1

        pOutReason = ""

        Dim lTmp As String = "Trns Sales Tax Line Add Sub entered," & pCust & "," & pDate
        fnDebug(lTmp, 5, False, True, True, False, False)

        Return True
Err1:
        Ern = Err.Number : Erd = Err.Description : Msg = "Trans Sales Tax Line Add Sub Err=" & Ern & " " & Erd

        ' In testing, the debugger stop lets L be set by hand: 0 retries the statement, 1 returns
        ' False, and 2 resumes at the next statement.
        If MyTesting Then
            L = 0
            Stop
            If L = 0 Then Resume
            If L = 1 Then Return False
            If L = 2 Then Resume Next
        End If

        Msg = "Unable to complete TrnsSales Line Add " & vbCrLf & Msg : pOutReason = Msg
        DoErrorsNoReturnStd(Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
        ' Cancel leaves through Exit Function and otherwise Return Nothing runs; in a Boolean
        ' function both yield False.
        If RetB = MsgBoxResult.Cancel Then formMainlblMsgText = "Operation aborted (TST38)" : Exit Function
        Return Nothing

    End Function

    ''' <summary>
    ''' The result is the Boolean lAdded boxed as Object, so callers must convert it. The item name
    ''' and id default to the literal SHIPPING_ITEM_ID.
    ''' </summary>
    Public Function TrnsShippingLineAddSub(ByVal pLineAR As List(Of Line), ByVal pAmt As String, ByRef pObj As Object, Optional ByVal pItem As String = "SHIPPING_ITEM_ID", Optional ByRef pItemId As String = "SHIPPING_ITEM_ID", Optional ByRef pDesc As String = "", Optional pTaxCode As String = "", Optional pTaxCodeId As String = "", Optional ByRef pOutReason As String = "") As Object
        '   Add Shipping Line
        Const cProc As String = "TrnsShippingLineAdd"

        Dim lAdded As Boolean
        Dim ItmC As Integer = 0
        Dim ItmErrJ As Integer = 0
        Dim ItmErrI As Integer = 0
        Dim ItmErrK As Integer = 0
        Dim ItmErrL As Integer = 0
        Dim aQBLine As Line
        Dim ItmErrX As String = ""
        Dim ItmAmt As String
        Dim ItmQty As String
        Dim ItmPrice As String
        Dim ItmDesc As String = ""
        Dim ItmNow As String = ""

        ItmAmt = ""
        ItmQty = ""
        ItmPrice = ""

        pOutReason = ""

        Dim mytmp As String = "Trns Shipping Line Add Sub entered TaxCode=" & pTaxCode & " TaxId=" & pTaxCodeId
        fnDebug(mytmp, 5, False, True, True, False, False)

        ' The Line is built entirely by QBAPIShippingLineAddSub from the amount, tax code and
        ' item; pObj is not used.
        aQBLine = QBAPIV3Cl.QBAPIShippingLineAddSub(pAmt, pTaxCodeId, pTaxCode, "", Nothing, pItem, pItemId, pOutReason)
        lAdded = aQBLine IsNot Nothing
        ' A Nothing result appends nothing, and pOutReason keeps whatever the API reported.
        If lAdded Then
            pLineAR.Add(aQBLine)
        End If

        mytmp = "Trns Shipping Line Add Sub exit " & lAdded
        fnDebug(mytmp, 5, False, True, True, False, False)
        Return lAdded
    End Function

    ''' <summary>
    ''' Asks QBAPIDiscountLineAddSub for a discount Line for pAmt against the account
    ''' pDiscountAccnt, default "Discounts Given". It appends that Line to pLineAR when one is
    ''' returned. The account id can come back through pOutInDiscountAccntId.
    ''' </summary>
    Public Function TrnsDiscountLineAddSub(ByVal pLineAR As List(Of Line), ByRef pObj As Object, ByRef pCust As String, Optional ByRef pDate As String = "", Optional ByRef pItem As String = "", Optional ByRef pQty As String = "", Optional ByRef pPrice As String = "", Optional ByRef pAmt As String = "", Optional ByRef pDesc As String = "", Optional ByRef pDoTax As Boolean = True, Optional ByRef pPending As String = "", Optional ByRef pShipMethod As String = "", Optional ByRef pTemplate As String = "", Optional ByRef pRep As String = "", Optional ByRef pClass As String = "", Optional ByRef pClassListID As String = "", Optional ByRef pLineClass As String = "", Optional ByRef pLineClassListID As String = "", Optional ByRef pServiceDate As String = "", Optional ByRef pGroup As Boolean = False, Optional ByRef pAccnt As String = "", Optional ByRef pTaxable As String = "", Optional ByVal pDiscountAccnt As String = "Discounts Given", Optional ByRef pOutInDiscountAccntId As String = "", Optional ByRef pOutReason As String = "") As Boolean
        '   Add Discount Line
        Const cProc As String = "TrnsDiscountLineAdd"

        Dim ItmC As Integer = 0
        Dim mydiscountAQBLine As Line
        Dim ItmNow As String = ""

        On Error GoTo Err1

        Dim mydiscountlinedetail As DiscountLineDetail

        Dim mytmp As String = "Trns Discount Tax Line Add Sub entered," & pCust & "," & pDate
        fnDebug(mytmp, 5, False, True, True, False, False)

        mydiscountAQBLine = New Line  'This line object needs to be added to the object at the end of the command
        mydiscountlinedetail = New DiscountLineDetail
        ' The API result becomes the line to append; the objects created just above are replaced
        ' by it.
        mydiscountAQBLine = QBAPIV3Cl.QBAPIDiscountLineAddSub(pAmt, Nothing, Nothing, Nothing, pDiscountAccnt, pOutInDiscountAccntId, pOutReason)
        TrnsDiscountLineAddSub = mydiscountAQBLine IsNot Nothing
        ' Append only when the API returned a Line, so pLineAR never receives Nothing.
        If TrnsDiscountLineAddSub Then
            pLineAR.Add(mydiscountAQBLine)
        End If
        TrnsDiscountLineAddSub = True

        mytmp = "Trans Discount Line Add Sub Exit " & TrnsDiscountLineAddSub & " " & pOutReason
        fnDebug(mytmp, 5, False, True, True, False, False)

        Exit Function

Err1:
        Ern = Err.Number : Erd = Err.Description : pOutReason = "Trns Discount Line Add Sub  err=" & Ern & " " & Erd

        If MyTesting Then
            L = 0
            Stop
            If L = 0 Then Resume
            If L = 1 Then Return TrnsDiscountLineAddSub
            If L = 2 Then Resume Next
        End If
        ' On error, the reason becomes the shared Msg value, which is logged rather than shown,
        ' and Return Nothing yields False.
        pOutReason = Msg
        fnDebug(pOutReason, 5, False, True, True, False, False)
        Return Nothing
    End Function

    ''' <summary>
    ''' Updates an existing item by its Id and SyncToken, given as pListID and pEditSequence. Only
    ''' the name is set on the Item object itself. The account, price, tax, vendor, parent, quantity
    ''' and SKU values are passed as separate arguments to aQB.QBAPIItemModSub.
    ''' </summary>
    Public Function ItemModSub(ByRef pListID As String, ByVal pEditSequence As String, Optional ByRef pItem As Item = Nothing, Optional ByVal pName As String = "", Optional ByVal pType As ItemTypeEnum = 0, Optional ByVal pAccntIncome As String = Nothing, Optional ByVal pAccntIncomeId As String = Nothing, Optional ByVal pAccntCogsExp As String = Nothing, Optional ByVal pAccntCogsExpId As String = Nothing, Optional ByVal pAccntAsset As String = Nothing, Optional ByVal pAccntAssetId As String = Nothing, Optional ByVal pDesc As String = Nothing, Optional ByVal pDescPurchase As String = Nothing, Optional ByVal pPrice As String = Nothing, Optional ByVal pCost As String = Nothing, Optional ByVal pTaxCode As String = Nothing, Optional ByVal pTaxCodeId As String = Nothing, Optional ByVal pTaxCodePurchase As String = Nothing, Optional ByVal pTaxCodePurchaseId As String = Nothing, Optional ByVal pTaxIncludedStr As String = "", Optional ByVal pTaxable As String = Nothing, Optional ByVal pVendor As String = Nothing, Optional ByVal pVendorId As String = Nothing, Optional ByVal pMPN As String = Nothing, Optional pActive As String = Nothing, Optional ByVal pParent As String = Nothing, Optional ByVal pParentId As String = Nothing, Optional ByVal pQty As String = Nothing, Optional ByVal pReOrderPoint As String = Nothing, Optional ByVal pSparse As Boolean = True, Optional ByRef pOutItemRet As Item = Nothing, Optional ByVal pOutListID As String = "", Optional ByVal pSKU As String = "", Optional ByRef pOutReason As String = "") As Boolean
        Const cProc As String = "Item Mod Sub"
        On Error GoTo Err1
        pOutReason = ""
        Dim ItmC As Item
        Dim ItmRet As Item
        Dim lTmp As String = "Item Mod Sub " & pListID
        fnDebug(lTmp, 5, False, True, True, False, False)
        Dim v As Object
        ' Empty identifiers set a reason and fall through to Exit1 with the default False, so no
        ' API call is made.
        If pListID = "" OrElse pEditSequence = "" Then
            pOutReason = "ListID and/or EditSequence is missing "
            '   Does Not Exit Function Here!
        Else
            ItmC = New Item
            ' Clears the class-wide City, State and PostalCode before the update.
            City = ""
            State = ""
            PostalCode = ""

            ItmC = New Item
            ' Id and SyncToken identify the record and the revision being changed.
            ItmC.Id = pListID
            ItmC.SyncToken = pEditSequence
            With ItmC
                ' The property goes through v because QBSetVal writes through its first argument,
                ' and the result is then copied back.
                v = .FullyQualifiedName : QBSetVal(v, pName, False, False, False, True, False, "") : .FullyQualifiedName = v
            End With
            ItmRet = Nothing

            ' CType(-3, ItemTypeEnum) is passed as the type argument rather than pType, and
            ' pSparse is not forwarded; the literal True is passed instead.
            ItemModSub = aQB.QBAPIItemModSub(ItmC, ItmRet, CType(-3, ItemTypeEnum), "", pAccntIncome, pAccntIncomeId, pAccntCogsExp, pAccntCogsExpId, pDesc, pDescPurchase, pPrice, pCost, pTaxCode, pTaxCodeId, pTaxCodePurchase, pTaxCodePurchaseId, pTaxIncludedStr, pTaxable, pVendor, pVendorId, pMPN, Nothing, pParent, pParentId, pQty, pReOrderPoint, True, pListID, pEditSequence, pAccntAsset, pAccntAssetId, pSKU, pOutReason)
            ItemModSub = True
        End If
Exit1:
        fnDebug("Item Mod Sub Exit " & ItemModSub & " " & pOutReason, 5, False, True, True, False, False)
        Exit Function
Err1:
        Ern = Err.Number : Erd = Err.Description : Msg = "Item Mod Sub  Err=" & Ern & " " & Erd
        ' The qbErrNotInVer error is skipped so the remaining steps still run.
        If Err.Number = qbErrNotInVer Then Resume Next
        Msg = "Unable to complete Item Mod " & vbCrLf & Msg : pOutReason = Msg
        pOutReason = Msg
        DoErrorsNoReturnStd(Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
        ' Cancel only sets the main-form message; the function still leaves through Exit1.
        If RetB = MsgBoxResult.Cancel Then formMainlblMsgText = "Operation aborted (CMD38)"
        Resume Exit1
    End Function

    ''' <summary>
    ''' Has no body, so it returns False and leaves its ByRef arguments unchanged.
    ''' </summary>
    Public Function ItemModSubOld(ByRef pListID As String, ByVal pEditSequence As String, Optional ByRef pItem As Item = Nothing, Optional ByVal pName As String = "", Optional ByVal pType As ItemTypeEnum = 0, Optional ByVal pAccntIncome As String = Nothing, Optional ByVal pAccntIncomeId As String = Nothing, Optional ByVal pAccntCogsExp As String = Nothing, Optional ByVal pAccntCogsExpId As String = Nothing, Optional ByVal pDesc As String = Nothing, Optional ByVal pDescPurchase As String = Nothing, Optional ByVal pPrice As String = Nothing, Optional ByVal pCost As String = Nothing, Optional ByVal pTaxCode As String = Nothing, Optional ByVal pTaxCodeId As String = Nothing, Optional ByVal pTaxCodePurchase As String = Nothing, Optional ByVal pTaxCodePurchaseId As String = Nothing, Optional ByVal pTaxable As String = Nothing, Optional ByVal pVendor As String = Nothing, Optional ByVal pVendorId As String = Nothing, Optional ByVal pMPN As String = Nothing, Optional pActive As String = Nothing, Optional ByVal pParent As String = Nothing, Optional ByVal pParentId As String = Nothing, Optional ByVal pQty As String = Nothing, Optional ByVal pReOrderPoint As String = Nothing, Optional ByVal pSparse As Boolean = True, Optional ByRef pOutItemRet As Item = Nothing, Optional ByVal pOutListID As String = "", Optional ByRef pOutReason As String = "") As Boolean

    End Function


End Class
