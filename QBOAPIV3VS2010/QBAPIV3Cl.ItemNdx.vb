' Resolves items against the class's shared parallel item arrays (full names, sub-names, Ids,
' SKUs, types and confirmation flags). When asked, or when the arrays miss, it fetches the item
' through QBAPIItemQuerySub and writes the result back into those arrays. GetThisItemNdx does most
' of the work and returns an array index, with the name, Id, type and item object passed back
' through ByRef parameters. The smaller members map ItemTypeEnum values to type names and codes,
' clear the per-type item collections, or wrap the account type lookup. The error handlers write
' to the shared WhereAt, Msg, Ern and Erd fields and stop in the debugger when MyTesting is set.
Partial Public Class QBAPIV3Cl

    '  Initialize the item name and other attribute arrays.


    Public Shared Function GetItemTypeStringFromOrir(ByRef pTT As Intuit.Ipp.Data.ItemTypeEnum, Optional ByRef pOutTypeCode As Object = Nothing, Optional ByRef pOutReason As String = "") As String
        ' Maps an ItemTypeEnum to a type name and, through pOutTypeCode, a short code. Most codes
        ' are Mid(name, 5, 1), the first letter after "Item": "ItemService" gives "S" and
        ' "ItemOtherCharge" gives "O". Assembly, subtotal, sales tax and tax group get the fixed
        ' codes "A", "T", "X" and "XG", because their fifth letters would repeat "I" or "S". An
        ' unlisted value returns "" with an empty code, because the code is cleared before the
        ' Select.
        On Error GoTo EH
        WhereAt = "GITTSFO starting"


        pOutTypeCode = ""
        Dim myItemType As String = ""

        Select Case pTT
            Case Intuit.Ipp.Data.ItemTypeEnum.Inventory '         "ItemInventory"
                myItemType = "ItemInventory"
                pOutTypeCode = Mid(myItemType, 5, 1)
            Case Intuit.Ipp.Data.ItemTypeEnum.InventoryAssembly
                myItemType = "ItemInventoryAssembly"
                pOutTypeCode = "A"
            Case Intuit.Ipp.Data.ItemTypeEnum.NonInventory
                myItemType = "ItemNonInventory"
                pOutTypeCode = Mid(myItemType, 5, 1)
            Case Intuit.Ipp.Data.ItemTypeEnum.Service
                myItemType = "ItemService"
                pOutTypeCode = Mid(myItemType, 5, 1)
            Case Intuit.Ipp.Data.ItemTypeEnum.Subtotal
                myItemType = "ItemSubtotal"
                pOutTypeCode = "T"
            Case Intuit.Ipp.Data.ItemTypeEnum.SalesTax
                myItemType = "ItemSalesTax"
                pOutTypeCode = "X"
            Case Intuit.Ipp.Data.ItemTypeEnum.SalesTaxGroup
                myItemType = "ItemSalesGroupTax"
                pOutTypeCode = "XG"

            Case Intuit.Ipp.Data.ItemTypeEnum.Payment
                myItemType = "ItemPayment"
                pOutTypeCode = Mid(myItemType, 5, 1)
            Case Intuit.Ipp.Data.ItemTypeEnum.Group
                myItemType = "ItemGroup"
                pOutTypeCode = Mid(myItemType, 5, 1)
            Case Intuit.Ipp.Data.ItemTypeEnum.OtherCharge
                myItemType = "ItemOtherCharge"
                pOutTypeCode = Mid(myItemType, 5, 1)
            Case Intuit.Ipp.Data.ItemTypeEnum.Discount
                myItemType = "ItemDiscount"
                pOutTypeCode = Mid(myItemType, 5, 1)
            Case Intuit.Ipp.Data.ItemTypeEnum.FixedAsset
                myItemType = "ItemFixedAsset"
                pOutTypeCode = Mid(myItemType, 5, 1)
            Case Else
                Dim jx As Short
                jx = jx

        End Select

        GetItemTypeStringFromOrir = myItemType
        Exit Function
EH:
        ' Under MyTesting, the debugger stops and Resume retries the failing statement. Otherwise
        ' the message goes to pOutReason and DoErrorsNoReturn, and the function returns whatever
        ' result was assigned, which is Nothing if none was.
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Get Item Type String From Orir Err=" & Ern & " " & Erd & " " & WhereAt
        If MyTesting Then Stop : Resume
        pOutReason = Msg

        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)

    End Function

    Public Function GetItemRetObjFromOrItem(ByRef pOrObj As Intuit.Ipp.Data.Item, Optional ByRef pOutOrir As Intuit.Ipp.Data.ItemTypeEnum = 0, Optional ByRef pOutReason As String = "") As Intuit.Ipp.Data.Item
        ' Returns the Item it was given and writes its Type to pOutOrir. A Nothing argument fails
        ' on the Type read and goes to the handler, which reports the error and returns Nothing.
        On Error GoTo EH
        WhereAt = "GITTSFO starting"

        Dim myOrir As Intuit.Ipp.Data.ItemTypeEnum = pOrObj.Type
        pOutOrir = pOrObj.Type
        GetItemRetObjFromOrItem = pOrObj
        If MyTesting Then If GetItemRetObjFromOrItem Is Nothing Then Stop
        Exit Function
EH:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Get Item Type String From Orir Err=" & Ern & " " & Erd & " " & WhereAt
        If MyTesting Then Stop : Resume
        pOutReason = Msg

        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)

    End Function
    Public Shared Function GetThisItemNdx(ByRef pItem As String, Optional pgmFInvItem As Short = -4, Optional ByRef pListID As String = "", Optional ByRef pDoQuery As Boolean = True, Optional ByRef pOutItemRet As Object = Nothing, Optional ByRef pOutORItemRet As Intuit.Ipp.Data.Item = Nothing, Optional ByRef pOutItemTypeEnum As Intuit.Ipp.Data.ItemTypeEnum = 0, Optional ByRef pAddToCol As Boolean = False, Optional ByRef pCol As Collection = Nothing, Optional ByRef pOutQueryJustDoneBol As Boolean = False, Optional ByRef pDoQueryIfNotRecent As Boolean = False, Optional ByRef pMatchSubItem As Boolean = True, Optional ByRef pOutItemName As String = "", Optional ByRef pOffset As Short = -9, Optional ByVal pSize As String = "", Optional ByVal pAttribute As String = "", Optional ByVal ptxtItemsSpecialRepFrom As String = "", Optional ByVal LinesHorizontalOffset As Integer = 0, Optional ByVal pFrmStoreControls_chkItemSpecialCombineSpaces As Boolean = False, Optional ByVal pFrmMain_chkMatchSubItemsToItems As Boolean = False, Optional ByVal pfrmSettingsBase_chkDontUseItemSubMatchLookup As Boolean = False, Optional ByVal pSKU As String = "", Optional ByRef pDoQueryIfNotInArray As Boolean = True, Optional ByRef pOutId As String = "", Optional ByRef pOutReason As String = "") As Integer

        ' Looks up the key in precedence order: pListID first, then pSKU, then pItem. Returns the
        ' array index, or a negative value on a miss; -333 means no key was given. A query runs
        ' when pDoQuery is True, or on a miss when pDoQueryIfNotInArray allows it. On success,
        ' pOutItemName and pOutId hold the stored name and Id, which may differ from pItem in case
        ' or spacing.
        On Error GoTo EH
        pOutReason = ""
        pOutORItemRet = Nothing

        WhereAt = "GTINdx Entry "

        GetThisItemNdx = -333
        pOutId = ""

        ' With no key at all, the function exits with -333 and touches neither the arrays nor the
        ' service.
        If pItem = "" AndAlso pListID = "" AndAlso pSKU = "" Then
            pOutReason = "No Item " & pItem & "/" & pListID & "/" & pSKU
            GoTo EX

        End If

        ' pDoQuery is ByRef, so forcing it True when the name array is unset also tells the caller
        ' that a fetch was requested.
        If ItemXFNAR Is Nothing Then
            pDoQuery = True
        End If
        Dim myItemUC As String
        myItemUC = UCase(pItem)
        Dim ITVal As Integer
        ITVal = -2199
        On Error GoTo EH
        ' Resetting the shared ThisItemNdx on entry means the -9992999 value left by an earlier
        ' failed query does not by itself block the query in this call.
        ThisItemNdx = -30393

        pOutItemName = pItem ' JIC we get an error, return the item we were looking for.
        Dim i As Integer
        ' Fills the shared sAR and sAR2 from the semicolon list. Each entry is trimmed, then "~"
        ' becomes a space; sAR2 also turns "{NULL}" into "". Example: "A~B; {NULL}" gives sAR =
        ' {"A B", "{NULL}"} and sAR2 = {"A B", ""}, with both counts equal to 1.
        If ptxtItemsSpecialRepFrom <> "" Then
            sAR = Strings.Split(ptxtItemsSpecialRepFrom, ";")
            sarCnt = UBound(sAR)
            For i = 0 To sarCnt
                sAR(i) = Replace(Trim(sAR(i)), "~", " ")
            Next

            sAR2 = Strings.Split(ptxtItemsSpecialRepFrom, ";")
            sar2Cnt = UBound(sAR2)
            For i = 0 To sar2Cnt
                sAR2(i) = Replace(Replace(Trim(sAR2(i)), "~", " "), "{NULL}", "")
            Next
        End If

        ' Replaces runs of five, four, three and two spaces with one, one pass each: six spaces
        ' become two, then one. The scan below collapses the array names the same way.
        If pFrmStoreControls_chkItemSpecialCombineSpaces Then
            myItemUC = Replace(Replace(Replace(Replace(myItemUC, "     ", " "), "    ", " "), "   ", " "), "  ", " ")
        End If

        Dim ITem1Val As Integer
        ITem1Val = -992
        If ItemXFNAR Is Nothing Then
            Call CheckItemXBounds(True, 10, 100, -33, False, False, "")
        End If

        ' These first lookups are exact and case-sensitive; Array.IndexOf returns -1 on a miss.
        If pListID <> "" Then
            ITem1Val = Array.IndexOf(Of String)(ItemXIDAR, pListID)
        Else
            If pSKU <> "" Then
                ITem1Val = Array.IndexOf(Of String)(ItemXSKUAR, pSKU)
                Dim pSKUUC As String
                pSKUUC = pSKU.ToUpper
                ' The SKU lookup falls back to the upper-cased SKU, then to a case-insensitive
                ' scan of the first ItemXndx entries. A hit jumps straight to FoundItem and skips
                ' the name lookups.
                If ITem1Val < 0 Then
                    ITem1Val = Array.IndexOf(Of String)(ItemXSKUAR, pSKUUC)
                End If
                If ITem1Val < 0 Then
                    For ITem1Val = 0 To ItemXndx - 1
                        If ItemXSKUAR(ITem1Val).ToUpper = pSKUUC Then
                            ITVal = ITem1Val
                            GetThisItemNdx = ITem1Val
                            GoTo FoundItem
                        End If
                    Next
                    ITem1Val = -1
                End If


            Else
                ITem1Val = Array.IndexOf(Of String)(ItemXFNAR, pItem)
            End If
        End If

        If ITem1Val < 0 Then
            ' A miss, including an Id or SKU miss, also tries pItem in ItemXNameAR when sub-item
            ' matching is on.
            If pFrmMain_chkMatchSubItemsToItems Then
                ITem1Val = Array.IndexOf(Of String)(ItemXNameAR, pItem)
            End If
        End If

        If ITem1Val > -1 Then
            GetThisItemNdx = ITem1Val
            ITVal = ITem1Val
        Else
            ITVal = -99
            ITem1Val = -99
        End If

        pOutORItemRet = Nothing

        If ITem1Val < 0 Then

            ' Fallback scan. It starts at pItem's position in ItemXFNAR (exact or upper-cased),
            ' else at 0, and compares upper-cased, optionally space-collapsed full names with
            ' myItemUC. Example: "bolt" with no exact entry scans from 0 and matches "Bolt". This
            ' lets an Id or SKU miss still find the item by name.
            ITem1Val = Array.IndexOf(Of String)(ItemXFNAR, pItem)
            If ITem1Val < 0 Then
                ITem1Val = Array.IndexOf(Of String)(ItemXFNAR, myItemUC)
            End If
            If ITem1Val < 0 Then
                ITem1Val = 0
            End If
            For ITem1Val = ITem1Val To ItemXndx - 1
                Dim XSubName As String
                XSubName = ""
                Dim XFName As String
                XFName = UCase(ItemXFNAR(ITem1Val))
                If pFrmMain_chkMatchSubItemsToItems Then
                    If pMatchSubItem Then
                        XSubName = UCase(ItemXNameAR(ITem1Val))
                    End If
                End If
                If pFrmStoreControls_chkItemSpecialCombineSpaces Then
                    XSubName = Replace(Replace(Replace(Replace(XSubName, "     ", " "), "    ", " "), "   ", " "), "  ", " ")
                    XFName = Replace(Replace(Replace(Replace(XFName, "     ", " "), "    ", " "), "   ", " "), "  ", " ")
                End If
                ' AndAlso binds tighter than OrElse, so a sub-name matches only when it is
                ' non-empty. An empty myItemUC therefore never matches an entry without a
                ' sub-name.
                If myItemUC = XFName _
                    OrElse myItemUC = XSubName AndAlso XSubName <> "" Then
                    ITVal = ITem1Val
                    GetThisItemNdx = ITem1Val


                    Exit For
                End If
            Next
        End If
        Dim ARConBool As Boolean
FoundItem:
        ' On a hit, the type, the confirmed-recent flag and the stored name are read; without a
        ' requested query, the function returns straight away.
        If ITVal > -1 Then
            pOutItemTypeEnum = ItemXTypeAR(ITVal)
            ARConBool = ItemXConfirmedRecentAR(ITVal)
            pOutItemName = ItemXFNAR(ITVal)
            If pDoQuery = False Then

                GoTo GotItem
            End If
        End If

        'Do the query. But first do some house keeping and book keeping.
        Dim pOutItem As Intuit.Ipp.Data.Item = Nothing
        Dim myItemTypeEnum As Intuit.Ipp.Data.ItemTypeEnum
        Dim myItemRet As Object

        GetThisItemNdx = ITVal

        Dim myItem As String
        Dim myMatchCriterion As ENMatchCriterion
        Dim myMatchCriterionValue As String
        Dim ItemQCnt As Integer

        myItem = pItem
        myMatchCriterion = -3
        myMatchCriterionValue = ""
        ItemQCnt = 0
        ' pDoQuery False reaches this point only on a miss, so ARConBool is still False and
        ' pDoQueryIfNotRecent True always queries. Otherwise the miss is returned when
        ' pDoQueryIfNotInArray is False, and queried when it is True.
        If pDoQuery = False Then
            If pDoQueryIfNotRecent AndAlso Not ARConBool Then
                GoTo DoQuery
            End If
            If GetThisItemNdx >= 0 OrElse pDoQueryIfNotInArray = False Then
                GoTo GotItem
            End If


        End If
DoQuery:
        pOutQueryJustDoneBol = True ' Doing a query means the item list is already up to datel

        CollectionClear(ItemSubNamesCollection)

        Dim ItemFound As Boolean
        ' The query runs unless ThisItemNdx holds -9992999. A Nothing or empty list counts as not
        ' found, including the Nothing that QBAPIItemQuerySub yields when its error handler runs.
        If ThisItemNdx <> -9992999 Then
            ItemFound = Not aIsNothingOrEmpty(QBAPIItemQuerySub(myItem, pListID, "", False, 0, ItemSubNamesCollection, True, True, False, myMatchCriterion, "", "", myMatchCriterion >= 0, "", False, Nothing, ItemQCnt, -33, myItemTypeEnum, myItemRet, pOutItem, False, "", "", pOutReason), "")
        End If

        If Not ItemFound Then
            Msg = CommonStubNew.Msg & "Item " & myMatchCriterionValue & " Not found GetThisItemXNdx for " & pOutItemName & vbCrLf
            ThisItemNdx = -9992999
        Else
            If myMatchCriterion >= 0 Then
                If ItemQCnt > 1 Then
                    fnDebug("Get This Item Ndx more than 1 found. Cnt=" & ItemSubNamesCollection.Count, 5, False, True, True, False, False)
                End If
            End If
            pOutORItemRet = pOutItem
            pOutItemTypeEnum = pOutItem.Type
            ' On an array miss, the fetched item is added through AddItemToARandCollection. If
            ' that leaves ITVal negative, the new entry is taken to be the last one, ItemXndx - 1.
            ' A failed add answered with Cancel returns the negative index. On a hit, AddItemToAR
            ' rewrites slot ITVal instead.
            If ITVal < 0 Then
                B = AddItemToARandCollection(pOutItemName, pOutItem, myItemTypeEnum, myItemRet, ITVal, pAddToCol, pCol, pOutReason)
                If B = False AndAlso RetB = MsgBoxResult.Cancel Then
                    GoTo GotItem
                End If
                If ITVal > -1 Then
                    GetThisItemNdx = ITVal
                Else
                    GetThisItemNdx = ItemXndx - 1
                End If

            Else
                If AddItemToAR(pOutItemName, pOutItem, myItemRet, myItemTypeEnum, False, ITVal, Nothing, pOutReason) = False Then
                    i = i
                End If
                GetThisItemNdx = ITVal

            End If

            If GetThisItemNdx > -1 Then
                ItemXConfirmedAR(GetThisItemNdx) = True
            End If
            pOutItemRet = myItemRet
        End If
GotItem:
        ' After a miss, pOutItemName keeps pItem and pOutId stays empty.
        If GetThisItemNdx > -1 Then
            pOutItemName = ItemXFNAR(GetThisItemNdx)
            pOutId = ItemXIDAR(GetThisItemNdx)
        End If

EX:

        WhereAt = "GTINdx Exit " & GetThisItemNdx & " " & pOutReason & " Out Item Name=" & pOutItemName

        Exit Function
EH:
        ' qbErrNotInVer errors skip to the next statement. Under MyTesting, setting L selects
        ' retry (0), exit (1) or skip ahead (2). Otherwise the error is reported and the function
        ' returns the index it held when the error occurred.
        Ern = Err.Number
        Erd = Err.Description

        Msg = "Get This Item Ndx Err=" & Ern & " " & Erd
        If Err.Number = qbErrNotInVer Then Resume Next
        If MyTesting Then
            L = 0
            Stop
            If L = 0 Then Resume
            If L = 1 Then Exit Function
            If L = 2 Then Resume Next
        End If
        pOutReason = Msg

        DoErrorsNoReturn(Msg, "INFO" & vbTab & InCnt & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
    End Function

    ''' <summary>
    ''' Empties the same eleven per-type collections that QBAPIItemQuerySub clears before a full
    ''' fetch.
    ''' </summary>
    Public Sub ClearAllItemCollections()
        CollectionClear(ItemCollection)
        CollectionClear(ItemInventoryAssemblyCollection)
        CollectionClear(ItemInventoryCollection)
        CollectionClear(ItemNonInventoryCollection)
        CollectionClear(ItemServiceCollection)
        CollectionClear(ItemOtherChargeCollection)
        CollectionClear(ItemGroupCollection)
        CollectionClear(ItemDiscountCollection)
        CollectionClear(ItemPaymentCollection)

        CollectionClear(ItemSalesTaxCollection)
        CollectionClear(ItemSalesTaxGroupCollection)
    End Sub


    Public Function GetAccntTypeStrFromArray(ByVal pAccnt As String, Optional ByRef pOutAccntType As Intuit.Ipp.Data.AccountTypeEnum = -3, Optional ByRef pOutNdx As Integer = -3, Optional ByVal pDoQueryCollectionIfNotFnd As Boolean = False, Optional ByVal pDoQueryIfNotFnd As Boolean = False, Optional ByVal pDoQueryAlways As Boolean = False, Optional ByRef pOutReason As String = "") As String ' 05/08/20
        ' Returns the text that GetAccntTypeFromArray writes into RetStr; the enum result goes out
        ' through pOutAccntType, and the query flags pass through unchanged.
        Dim RetStr As String = ""
        pOutAccntType = GetAccntTypeFromArray(pAccnt, RetStr, pOutNdx, pDoQueryCollectionIfNotFnd, pDoQueryIfNotFnd, pDoQueryAlways, pOutReason)
        GetAccntTypeStrFromArray = RetStr
    End Function
End Class
