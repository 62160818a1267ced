' Copies the data of an Intuit.Ipp.Data.Item into the class's parallel ItemX arrays and its
' per-type holder fields. GetItemRetFromOrType reads the item's name, full name, prices,
' descriptions, account refs, vendor, Id and SyncToken. It chooses a holder by ItemTypeEnum and,
' when asked to add or update, writes everything into one array slot, moving the shared ItemXndx
' forward after an add. AddItemToAR can first put the item into ItemCollection or a caller's
' Collection, replacing an entry with the same full name, then fills a slot and moves ThisItemNdx
' and ItemXndx. SetItemRetFromOrir only routes an item into its holder.
Imports System.Web
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.Exception
Imports DevDefined
Imports System.Reflection
Imports Intuit.Ipp.LinqExtender

Partial Public Class QBAPIV3Cl



    ''' <summary>
    ''' Shared by all instances; inside GetItemRetFromOrType the local p of the same name hides it.
    ''' </summary>
    Private Shared p As Integer

    ''' <summary>
    ''' Returns the same object that was passed in, or Nothing for types it does not keep, such as
    ''' Discount. The ItemX arrays are written only when pAddItemX or pUpdateItemX is True, so with
    ''' both False it only reads values and sets the per-type holders.
    ''' </summary>
    Public Function GetItemRetFromOrType(ByRef pOrItemRet As Intuit.Ipp.Data.Item, Optional ByRef pAddItemX As Boolean = False, _
                                         Optional ByRef pUpdateItemX As Boolean = False, Optional ByRef pItemNdx As Integer = 0, _
                                         Optional ByRef pOutReason As String = "") As Intuit.Ipp.Data.Item

        Dim ItemID, SyncToken As String
        Dim VendorID As String
        Dim Results3 As String = ""
        Dim pItemRet As Intuit.Ipp.Data.Item
        Dim qStr As String
        Dim Errstr As String
        Dim incomeAcctID, expenseID, assetID As String
        Dim cnt As Integer = 0
        Dim pOrType As Intuit.Ipp.Data.ItemTypeEnum
        Dim ItemType As String = ""
        Dim ndx2 As Integer
        Dim ItemStr As String = ""
        Dim pItem As String = ""
        Dim pName As String
        Dim pDesc As String
        Dim pDescOfPurch As String
        Dim pPrice As String
        Dim pCost As String
        Dim pFullyName As String

        On Error GoTo ErrorHandler


        Dim n As Integer = 0
        Dim p As Integer = 0
        Dim r As Integer = 0

        Errstr = ""
        pDescOfPurch = ""
        incomeAcctID = ""
        expenseID = ""
        assetID = ""

        ' Picks the slot to fill. For example, pItemNdx = 5 with no add gives ndx 5. pItemNdx = -1
        ' leaves ndx at -3. pAddItemX = True overrides both with the current ItemXndx, the next
        ' free slot.
        Dim ndx As Integer = -3
        If pItemNdx > -1 Then
            ndx = pItemNdx
        End If

        If pAddItemX Then
            ndx = ItemXndx
        End If
        pOrType = pOrItemRet.Type()
        ItemType = pOrType.ToString
        pItemRet = Nothing
        pDesc = ""
        pDescOfPurch = ""
        pFullyName = ""
        pName = ""

        QBGetVal(pOrItemRet.PrefVendorRef, VendorID, False, False, False)

        pItemRet = pOrItemRet
        QBGetVal(pItemRet.Name, pName, False, False, False)
        ItemStr = pName

        QBGetVal(pItemRet.FullyQualifiedName, pFullyName, False, False, False)
        pItem = pFullyName

        QBGetVal(pItemRet.UnitPrice, PriceStr, False, False, False)
        QBGetVal(pItemRet.PurchaseCost, CostStr, False, False, False)

        QBGetVal(pItemRet.Description, pDesc, False, False, False)
        QBGetVal(pItemRet.PurchaseDesc, pDescOfPurch, False, False, False)

        ' Account refs are read with QBGetValRN into plain IDs, which are later stored in the
        ' asset, COGS/expense and income account arrays.
        QBGetValRN(pItemRet.IncomeAccountRef, incomeAcctID, False, False)
        QBGetValRN(pItemRet.ExpenseAccountRef, expenseID, False, False)
        QBGetValRN((pItemRet.AssetAccountRef), assetID, False, False)

        ItemID = pItemRet.Id
        SyncToken = pItemRet.SyncToken

        ' These four types keep pItemRet pointing at the input and also store it in their own
        ' holder field, so later code reading ItemServiceRet and the other holders sees this item.
        If pOrType = Intuit.Ipp.Data.ItemTypeEnum.NonInventory _
            Or pOrType = Intuit.Ipp.Data.ItemTypeEnum.Service _
            Or pOrType = Intuit.Ipp.Data.ItemTypeEnum.Inventory _
            Or pOrType = Intuit.Ipp.Data.ItemTypeEnum.Assembly Then

            ' WhereAt is a shared breadcrumb string set before each risky step. AddItemToAR's
            ' handler appends it to its message; this function's handler does not.
            WhereAt = "GIRFOT,  typ=" & pOrType
            If pOrType = Intuit.Ipp.Data.ItemTypeEnum.Service Then
                ItemServiceRet = pOrItemRet
            ElseIf pOrType = Intuit.Ipp.Data.ItemTypeEnum.Inventory Then
                ItemInventoryRet = pOrItemRet
            ElseIf pOrType = Intuit.Ipp.Data.ItemTypeEnum.Assembly Then
                ItemInventoryAssemblyRet = pOrItemRet
                ' For assemblies, VendorID is read again from PrefVendorRef with QBGetValFN, after
                ' the earlier QBGetVal read at the top.
                QBGetValFN(ItemInventoryAssemblyRet.PrefVendorRef, VendorID, False, False)

            ElseIf pOrType = Intuit.Ipp.Data.ItemTypeEnum.NonInventory Then
                ItemNonInventoryRet = pOrItemRet

            Else
                Msg = "Bad ortype"
                fnDebug(Msg, 5, False, True, True, False, False)
                pOutReason = Msg
                GoTo cleanup2
            End If
        Else
            'QBO only
            pItemRet = Nothing
            If pOrType = Intuit.Ipp.Data.ItemTypeEnum.Discount Then
                WhereAt = "GIRFOT,  Disc"
            ElseIf pOrType = Intuit.Ipp.Data.ItemTypeEnum.Payment Then
                pItemRet = pOrItemRet
            ElseIf pOrType = Intuit.Ipp.Data.ItemTypeEnum.TaxGroup Then
                pItemRet = pOrItemRet

            ElseIf pOrType = Intuit.Ipp.Data.ItemTypeEnum.Tax Then
                pItemRet = pOrItemRet

            ElseIf pOrType = Intuit.Ipp.Data.ItemTypeEnum.Subtotal Then
                pItemRet = pOrItemRet
            ElseIf pOrType = Intuit.Ipp.Data.ItemTypeEnum.FixedAsset Then
                pItemRet = pOrItemRet
            ElseIf pOrType = Intuit.Ipp.Data.ItemTypeEnum.Group Then
                pItemRet = pOrItemRet
            ElseIf pOrType = Intuit.Ipp.Data.ItemTypeEnum.OtherCharge Then
                pItemRet = pOrItemRet
            End If

            If Not pItemRet Is Nothing Then
                QBGetVal(pItemRet.Name, ItemStr, False, False, False)
                pItem = ItemStr

                VendorID = ""
                ' Group and Tax fall through empty cases. The If below rules out TaxGroup,
                ' Discount, FixedAsset, OtherCharge and Payment. Of the types that reach this
                ' Select, only Subtotal gets its full name and preferred vendor read.
                Select Case pOrType
                    Case Intuit.Ipp.Data.ItemTypeEnum.Group
                    Case Intuit.Ipp.Data.ItemTypeEnum.Tax
                    Case Else
                        If Not (pOrType = Intuit.Ipp.Data.ItemTypeEnum.TaxGroup) _
                            And pOrType <> Intuit.Ipp.Data.ItemTypeEnum.Discount _
                            And pOrType <> Intuit.Ipp.Data.ItemTypeEnum.FixedAsset _
                            And pOrType <> Intuit.Ipp.Data.ItemTypeEnum.Discount _
                            And pOrType <> Intuit.Ipp.Data.ItemTypeEnum.OtherCharge _
                            And pOrType <> Intuit.Ipp.Data.ItemTypeEnum.Payment _
                            Then
                            cnt = cnt
                            pItem = ""
                            ' Under Resume Next, an error raised while testing the condition
                            ' continues into the Then block. A failed test therefore takes the
                            ' Name route, and Ern/Erd keep the error.
                            On Error Resume Next
                            Err.Clear()
                            If pItemRet.FullyQualifiedName Is Nothing Then
                                Ern = Err.Number
                                Erd = Err.Description
                                On Error GoTo ErrorHandler

                                QBGetVal(pItemRet.Name, pItem, False, False, False)
                            Else
                                On Error GoTo ErrorHandler

                                QBGetVal(pItemRet.FullyQualifiedName, pItem, False, False, False)

                            End If
                            VendorID = ""
                            On Error Resume Next

                            QBGetValFN(pItemRet.PrefVendorRef, VendorID, False, False)

                            On Error GoTo ErrorHandler
                        End If

                End Select

                WhereAt = "GIRFOT,  est 3456"
                ' This Resume Next stays in force on this path until the handler is restored
                ' further down. Errors from the description, Id, tax-code and debug steps in
                ' between are skipped rather than reported.
                On Error Resume Next

                QBGetVal(pItemRet.Description, pDesc, False, False, False)

                WhereAt = "GIRFOT,  IO 12121"
                ItemID = pItemRet.Id
                SyncToken = pItemRet.SyncToken
            End If
            WhereAt = "GIRFOT,  Not IO 3444"
        End If
        WhereAt = "GIRFOT,  Not IO 1"
        ' On both paths pItemRet is either the input item or Nothing; the block below runs only
        ' for kept types.
        If Not pItemRet Is Nothing Then
            pName = pItemRet.Name
            pFullyName = pItemRet.FullyQualifiedName

            QBGetVal(pItemRet.PurchaseCost, CostStr, False, False, False)
            QBGetVal(pItemRet.UnitPrice, PriceStr, False, False, False)

            WhereAt = "GIRFOT Try Sales tax code "
            ' GetItemTaxCode's result goes into slot ndx only in add or update mode, and is
            ' computed again inside the full fill below.
            If pUpdateItemX Or pAddItemX Then
                ItemXTaxCodeAR(ndx) = GetItemTaxCode(pItemRet, "")
            End If


            fnDebug("Get ItemRet From Or Type new  tax code=" & ItemXTaxCodeAR(ItemXndx) & " tax=" & ItemXTaxableAR(ItemXndx) & " item=" & pFullyName & " ndx=" & ItemXndx, 8, False, True, True, False, False)

            WhereAt = "GIRFOT,  Not IO 2"
            ' Each name falls back to the other, so a blank FullyQualifiedName stores the short
            ' name, and the reverse.
            If Len(pFullyName) = 0 Then
                pFullyName = pName
            End If
            If Len(pName) = 0 Then
                pName = pFullyName
            End If
            WhereAt = "GIRFOT,  Not IO 4"
            On Error Resume Next
            ' Restores ErrorHandler at once, undoing the Resume Next above.
            On Error GoTo ErrorHandler
            Call CheckItemXBounds(False, 200, 100, -33, False, False, "")
            If pUpdateItemX Or pAddItemX Then
                ItemXTypeAR(ndx) = pOrItemRet.Type
            End If
            ' Same test as pUpdateItemX Or pAddItemX. Every field of slot ndx is overwritten, and
            ' the Confirmed flags mark the slot as matched to an item just read.
            If Not (pUpdateItemX = False And pAddItemX = False) Then
                ItemXDescAR(ndx) = pDesc
                ItemXDescPurchAR(ndx) = pDescOfPurch
                ItemXFNAR(ndx) = pFullyName
                ItemXTypeAR(ndx) = pOrType
                ItemXNameAR(ndx) = pName

                ItemXIDAR(ndx) = ItemID

                ItemXConfirmedAR(ndx) = True
                ItemXConfirmedRecentAR(ndx) = True
                ItemXPriceAR(ndx) = PriceStr
                ItemXCostAR(ndx) = CostStr

                ItemXIDAR(ndx) = ItemID
                ItemXSyncTokenAR(ndx) = pItemRet.SyncToken
                ItemXPrefVendorAR(ndx) = VendorID
                ItemXAccntAssetAR(ndx) = assetID

                ItemXAccntCOGSExpAR(ndx) = expenseID
                ItemXAccntIncomeAR(ndx) = incomeAcctID

                ItemXTypeAR(ndx) = pOrType

                ItemXTaxCodeAR(ndx) = GetItemTaxCode(pItemRet, "")

                fnDebug("Get ItemRet From Or Type new 222 tax code=" & ItemXTaxCodeAR(ndx) & " tax=" & ItemXTaxableAR(ndx) & " Item=" & pFullyName & " ndx=" & ndx, 8, False, True, True, False, False)
                ' Times are stored as sortable text in the form yyyy-MM-dd HH:mm:ss, built from
                ' MetaData, which must be present here.
                ItemXDateTimeCreatedStrAR(ndx) = Format(pItemRet.MetaData.CreateTime, "yyyy-MM-dd HH:mm:ss")
                ItemXDateTimeModStrAR(ndx) = Format(pItemRet.MetaData.LastUpdatedTime, "yyyy-MM-dd HH:mm:ss")

                QBGetVal(pItemRet.Sku, ItemXSKUAR(ndx), False, False, False)
                On Error Resume Next
                On Error GoTo ErrorHandler

                ' Only an add moves ItemXndx forward. An update rewrites slot ndx and leaves the
                ' next free slot alone. Example: adding with ItemXndx = 7 fills slot 7 and leaves
                ' ItemXndx at 8.
                If pAddItemX = True Then
                    ItemXndx = ItemXndx + 1
                End If

            End If
        Else
            cnt = cnt
        End If
        ' The result is assigned only on this normal exit, so the error path below leaves the
        ' function returning Nothing.
        GetItemRetFromOrType = pItemRet
cleanup2:
        Exit Function
ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Get Item Ret From OR Type Err=" & Ern & " " & Erd
        ' Errors equal to qbErrNotInVer are skipped so execution goes on at the next statement. In
        ' MyTesting mode, Stop then Resume retries the failing statement.
        If Err.Number = qbErrNotInVer Then
            Resume Next
        End If
        If MyTesting = True Then
            Stop
            Resume
        End If
        Msg = "Error occurred " & vbCrLf & Msg
        pOutReason = Msg
        ' After reporting, control reaches End Function, which ends the handler; pOutReason
        ' carries the message back to the caller.
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)

    End Function
    ''' <summary>
    ''' Returns True once slot n is filled. The item used is pItemObj, or pOrItemObj when pItemObj
    ''' is Nothing. Because pItemObj is ByRef, the caller's variable receives pOrItemObj in that
    ''' case. pNdx below 0 means choose the slot from ThisItemNdx or ItemXndx.
    ''' </summary>
    Public Shared Function AddItemToAR(ByVal pItem As String, Optional ByVal pOrItemObj As Intuit.Ipp.Data.Item = Nothing, Optional ByRef pItemObj As Intuit.Ipp.Data.Item = Nothing, Optional ByRef pItemType As Intuit.Ipp.Data.ItemTypeEnum = -3, Optional ByVal pAddToORCol As Boolean = False, Optional ByVal pNdx As Integer = -99999, Optional ByRef pCol As Collection = Nothing, Optional ByRef pOutReason As String = "") As Boolean

        Dim pPrice As String
        Dim pDesc As String
        Dim pFullyQualifiedName As String
        Dim i, k As Integer
        Dim cntrol, pFQNM As String
        Dim n, p, r, s As Integer
        Dim ndx As Integer = 0
        Dim pItem2 As Intuit.Ipp.Data.Item

        If pItemObj Is Nothing Then
            pItemObj = pOrItemObj
        End If
        Dim pItem3 As Intuit.Ipp.Data.Item = Nothing
        If pItemObj Is Nothing Then
            If Not pOrItemObj Is Nothing Then
                pItem3 = pOrItemObj
            End If
        Else
            pItem3 = pItemObj
        End If
        Dim x As Intuit.Ipp.Data.Item
        Dim qitem As Intuit.Ipp.Data.Item = pOrItemObj


        On Error GoTo ErrorHandler
        pOutReason = ""
        WhereAt = "AITAR, Entered " & pItem
        ' pItem3 is Nothing only when both item arguments are Nothing; the function then returns
        ' False with a reason.
        If pItem3 Is Nothing Then
            pOutReason = "Item Objs are nothing "

            GoTo cleanup2

        End If

        If pAddToORCol = True Then
            Dim fq As Collection
            ' With neither ItemCollection nor pCol present, a new ItemCollection is created
            ' holding just this item, and the replace scan is skipped.
            If ItemCollection Is Nothing And pCol Is Nothing Then
                If pCol Is Nothing Then
                    CollectionClear(ItemCollection)
                    If ItemCollection Is Nothing Then ItemCollection = New Collection
                    ItemCollection.Add(pOrItemObj)
                Else
                    CollectionClear(pCol)
                End If
            Else
                If pCol Is Nothing Then
                    k = ItemCollection.Count
                    fq = ItemCollection
                Else
                    k = pCol.Count
                    fq = pCol
                End If
                ' The scan starts at the item's position in ItemXFNAR, an exact case-sensitive
                ' match, used as a guess for its place in the 1-based Collection. When it is not
                ' found, IndexOf gives -1 and the scan starts from the first element.
                ndx = Array.IndexOf(ItemXFNAR, pItem)
                If ndx < 0 Then ndx = 0
                'We could loop thru the Collection just to find the place
                'where the items match - but that could take nearly as long as just
                'doing the Adds.
                For i = ndx To k - 1
                    x = fq.Item(i + 1)
                    If Not x Is Nothing Then
                        pFQNM = x.FullyQualifiedName
                    End If
                    ' The comparison ignores case, so "Parts:Bolt" matches "PARTS:BOLT". pFQNM
                    ' keeps its previous value when an element is Nothing.
                    If UCase(pFQNM) = UCase(pItem) Then
                        If pCol Is Nothing Then
                            ' The matching entry is removed first and the new object inserted in
                            ' its place. The ItemCollection branch inserts before position i+1, so
                            ' it takes the removed entry's spot, or appends when the removed entry
                            ' was last. The pCol branch passes i+1 as the After argument.
                            ItemCollection.Remove(i + 1)
                        Else
                            pCol.Remove(i + 1)
                        End If
                        On Error GoTo ErrorHandler
                        If pCol Is Nothing Then
                            If i < ItemCollection.Count Then
                                ItemCollection.Add(pOrItemObj, , i + 1)
                            Else
                                ItemCollection.Add(pOrItemObj)
                            End If
                        Else
                            If pCol.Count = 0 Then
                                pCol.Add(pOrItemObj)
                            ElseIf (i < pCol.Count) Then
                                pCol.Add(pOrItemObj, , , i + 1)
                            Else
                                pCol.Add(pOrItemObj)
                            End If
                        End If

                        GoTo abc
                    End If
                Next
                ' No match was found from ndx on, so the object is appended to the end of
                ' whichever collection is in use.
                If pCol Is Nothing Then
                    ItemCollection.Add(pOrItemObj)
                Else
                    pCol.Add(pOrItemObj)
                End If
            End If

        End If ' --- If pAddToORCol = True Then
abc:

        WhereAt = "AITAR Have Item "
        CheckItemXBounds(False, 200, 100, -33, False, False, "")
        ' Slot choice. Example: pNdx = -99999 (the default), ThisItemNdx = -1 and ItemXndx = 7
        ' gives n = 7. ThisItemNdx = 4 gives n = 4. A pNdx of 0 or more is used as it stands.
        If pNdx < 0 Then
            If ThisItemNdx > -1 Then
                n = ThisItemNdx
            Else
                n = ItemXndx
            End If
        Else
            n = pNdx
        End If
        ItemXNameAR(n) = pItem3.Name
        ItemXFNAR(n) = pItem3.FullyQualifiedName
        ItemXTaxCodeAR(n) = GetItemTaxCode(pItem3, "")
        fnDebug("AI2AR, ItemX Tax Code=" & ItemXTaxCodeAR(n) & " ndx=" & n, 5, False, True, True, False, False)

        ItemXIDAR(n) = pItem3.Id

        WhereAt = "AITAR 6666 "
        ' The type comes from pOrItemObj when it is given, otherwise from the caller's pItemType,
        ' whose default is -3.
        If Not pOrItemObj Is Nothing Then
            If Not pOrItemObj Is Nothing Then
                ItemXTypeAR(n) = pOrItemObj.Type
            Else
                ItemXTypeAR(n) = pItemType
            End If
        Else
            ItemXTypeAR(n) = pItemType
        End If
        ItemXTypeStrAR(n) = GetItemTypeStringFromOrir(ItemXTypeAR(n), ItemXTypeCodeAR(n), "")
        ItemXSyncTokenAR(n) = pItem3.SyncToken
        ' Clears the text fields first so a reused slot keeps no value from an earlier item when a
        ' read below fails.
        ItemXDescAR(n) = ""
        ItemXPriceAR(n) = ""
        ItemXCostAR(n) = ""
        ItemXSKUAR(n) = ""
        If ItemXTypeAR(n) = Intuit.Ipp.Data.ItemTypeEnum.Inventory _
            Or ItemXTypeAR(n) = Intuit.Ipp.Data.ItemTypeEnum.Assembly Then

            QBGetValFN(pItem3.PrefVendorRef, ItemXPrefVendorAR(n), False, False)
            QBGetVal(pItem3.ManPartNum, ItemXMPNAR(n), False, False, False)

        ElseIf ItemXTypeAR(n) = Intuit.Ipp.Data.ItemTypeEnum.NonInventory _
        Or ItemXTypeAR(n) = Intuit.Ipp.Data.ItemTypeEnum.Service Then
            QBGetVal(pItem3.ManPartNum, ItemXMPNAR(n), False, False, False)
            If Not pItem3.PrefVendorRef Is Nothing Then

                QBGetValRN(pItem3.PrefVendorRef, ItemXPrefVendorAR(n), False, False)
            End If

        End If

        QBGetVal(pItem3.Sku, ItemXSKUAR(n), False, False, False)
        ' Under Resume Next, ItemXPrefVendorAR ends up holding this QBGetValFN read, replacing
        ' whatever the type-specific branch above stored.
        On Error Resume Next
        QBGetValFN(pItem3.PrefVendorRef, pFQNM, False, False)

        On Error GoTo ErrorHandler

        ItemXPrefVendorAR(n) = pFQNM


        WhereAt = "AITAR 77777 "
        If pItem3 Is Nothing Then
            pOutReason = "p Item Obj is nothing "

            GoTo cleanup2
        End If
        ' Resume Next lets an item without price, cost or quantity fields keep the defaults and go
        ' on.
        On Error Resume Next
        ItemXPriceAR(n) = pItem3.UnitPrice
        ItemXCostAR(n) = pItem3.PurchaseCost
        ItemXDescAR(n) = pItem3.Description
        ItemXQtyOnHandDblAR(n) = pItem3.QtyOnHand
        ItemXQtyOnSalesOrderDblAR(n) = pItem3.QtyOnSalesOrder
        ItemXQtyOnOrderDblAR(n) = pItem3.QtyOnPurchaseOrder

        ItemXDBProdIDAR(n) = CommonStubNew.TheDBProductID
        On Error GoTo ErrorHandler
        ' Val of a blank or non-numeric string is 0, so "0", "" and "abc" all become "", while
        ' "12.50" is kept.
        If Val(ItemXCostAR(n)) = 0 Then
            ItemXCostAR(n) = ""
        End If
        If Val(ItemXPriceAR(n)) = 0 Then
            ItemXPriceAR(n) = ""
        End If

        If Not pItem3.MetaData Is Nothing Then
            ItemXDateTimeCreatedStrAR(n) = Format(pItem3.MetaData.CreateTime, "yyyy-MM-dd HH:mm:ss")
            ItemXDateTimeModStrAR(n) = Format(pItem3.MetaData.LastUpdatedTime, "yyyy-MM-dd HH:mm:ss")
        End If

        WhereAt = "AITAR Data Ext  List 2"
        WhereAt = "AITAR after Data Ext  List 2"

        ' Advances the indexes after an automatic slot. Example: ThisItemNdx = -1 and n = 7 gives
        ' ThisItemNdx = 7 and ItemXndx = 8. ThisItemNdx = 4 gives ItemXndx = 5 with ThisItemNdx
        ' still 4. An explicit pNdx only sets ThisItemNdx.
        If pNdx < 0 Then
            If ThisItemNdx < 0 Then
                ThisItemNdx = n
                n = n + 1
                ItemXndx = n
            Else
                ItemXndx = n + 1
                ThisItemNdx = n
            End If
        Else
            ThisItemNdx = pNdx
        End If
        WhereAt = "AITAR, Exit " & pItem
        AddItemToAR = True

cleanup2:
        ' Runs on every exit, success or failure, logging the result and any reason.
        fnDebug("Add Item to AR " & AddItemToAR & " " & pOutReason, 5, False, True, True, False, False)
        Exit Function

ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Add Item To AR Err=" & Ern & " " & Erd & " " & WhereAt
        ' In MyTesting mode, execution stops; the value of L when execution continues picks the
        ' path: 0 retries the statement, 1 returns the current result.
        If MyTesting = True Then
            L = 0
            Stop
            If L = 0 Then
                Resume
            End If
            If L = 1 Then
                Return AddItemToAR
            End If
            If L = 0 Then
                Resume Next
            End If

        End If
        ' Error 438 is the VB runtime error for a member an object does not support; the failing
        ' statement is skipped.
        If Ern = 438 Then
            Resume Next
        End If

        Msg = "Error occurred attempting to add an item" & vbCrLf & Msg
        pOutReason = Msg
        pOutReason = Msg
        DoErrorsNoReturnStd(Msg, "CRITICAL", "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)

        ' After reporting, the function leaves through cleanup2 and returns False, since the
        ' result was not yet set.
        Resume cleanup2
    End Function

    ''' <summary>
    ''' pOutItemRet is always set to the input, even when the type is not matched. The return value
    ''' is True only when pOrir names one of the twelve handled types, each of which has its own
    ''' holder field.
    ''' </summary>
    Public Function SetItemRetFromOrir(ByRef pOrir As Intuit.Ipp.Data.ItemTypeEnum, ByRef pOrItemRet As Intuit.Ipp.Data.Item, ByRef pOutItemRet As Intuit.Ipp.Data.Item, Optional ByRef pOutReason As String = "") As Boolean
        '* pOr fields are In fields

        pOutReason = ""
        pOutItemRet = pOrItemRet
        pOutItemRet = pOrItemRet
        Select Case pOrir

            Case Intuit.Ipp.Data.ItemTypeEnum.Service
                ItemServiceRet = pOutItemRet
            Case Intuit.Ipp.Data.ItemTypeEnum.NonInventory
                ItemNonInventoryRet = pOutItemRet
            Case Intuit.Ipp.Data.ItemTypeEnum.Group
                ItemGroupRet = pOutItemRet
            Case Intuit.Ipp.Data.ItemTypeEnum.Inventory
                ItemInventoryRet = pOutItemRet
            Case Intuit.Ipp.Data.ItemTypeEnum.Assembly
                ItemInventoryAssemblyRet = pOutItemRet
            Case Intuit.Ipp.Data.ItemTypeEnum.OtherCharge
                ItemOtherChargeRet = pOutItemRet
            Case Intuit.Ipp.Data.ItemTypeEnum.Payment
                ItemPaymentRet = pOutItemRet
            Case Intuit.Ipp.Data.ItemTypeEnum.TaxGroup
                ItemSalesTaxGroupRet = pOutItemRet
            Case Intuit.Ipp.Data.ItemTypeEnum.Tax
                ItemSalesTaxRet = pOutItemRet
            Case Intuit.Ipp.Data.ItemTypeEnum.Subtotal
                ItemSubTotalRet = pOutItemRet
            Case Intuit.Ipp.Data.ItemTypeEnum.Discount
                ItemDiscountRet = pOutItemRet
            Case Intuit.Ipp.Data.ItemTypeEnum.FixedAsset
                ItemFixedAssetRet = pOutItemRet
            Case Else
                pOutReason = "Set Item Ret From Orig failed - no match " & pOrir
                fnDebug(pOutReason, 5, False, True, True, False, False)
                GoTo cleanup
        End Select

        SetItemRetFromOrir = True
cleanup:

    End Function

End Class
