' Maps an Intuit.Ipp.Data.Item into the shared ItemX arrays using numeric ItemTypeEnum codes, and
' records items to be invoiced. GetItemRetFromOrType1 reads the item's fields, sends four codes to
' per-type holders and the rest through a second check, then joins both at Still_Good. There it
' writes the tax code and type at ItemXndx and, in add or update mode, the full record at itemNdx.
' AddItemToARandCollection fills name, full name, quantities and type for one slot and calls
' AddItemToAR to place the item in a collection and advance ThisItemNdx and ItemXndx. Errors set
' Ern, Erd and pOutReason.
Option Strict Off
Option Explicit On
Imports DevDefined.OAuth.Consumer
Imports DevDefined.OAuth.Framework
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.LinqExtender
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Security
Imports System.Xml.Serialization

Partial Public Class QBAPIV3Cl


    ''' <summary>
    ''' Returns the input item, or Nothing for codes it does not keep. Index rules match
    ''' GetItemRetFromOrType: itemNdx is pItemNdx when it is 0 or more, otherwise -3, and becomes
    ''' ItemXndx in add mode.
    ''' </summary>
    Public Function GetItemRetFromOrType1(ByRef pOrItemRet As Intuit.Ipp.Data.Item, Optional ByRef pAddItemX As Boolean = False,
                                        Optional ByRef pUpdateItemX As Boolean = False,
                                        Optional ByRef pItemNdx As Integer = 0,
                                        Optional ByRef pOutReason As String = "") As Intuit.Ipp.Data.Item

        Dim prefVendorStr As String
        Dim assetAcctStr As String
        Dim expenseAcctStr As String
        Dim incomeAcctStr As String
        Dim descStr As String
        Dim purchaseDescStr As String
        Dim syncTokenStr As String
        Dim nopok As Integer = 0
        Dim nameStr As String
        Dim fullNameStr As String
        Dim itemRet As Intuit.Ipp.Data.Item
        Dim itemId As String
        Dim itemNdx As Integer
        Dim itemName As String = ""
        Dim itemFullName As String = ""
        Dim typeName As String = ""
        GetItemRetFromOrType1 = Nothing
        incomeAcctStr = ""
        expenseAcctStr = ""
        assetAcctStr = ""
        On Error GoTo Check_Mate
        itemNdx = -3
        If pItemNdx > -1 Then
            itemNdx = pItemNdx
        End If
        If pAddItemX = True Then
            itemNdx = ItemXndx
        End If

        Dim itemType As Intuit.Ipp.Data.ItemTypeEnum = pOrItemRet.Type
        typeName = pOrItemRet.Type.ToString()

        itemRet = Nothing
        descStr = ""
        nameStr = ""
        fullNameStr = ""

        QBGetVal(pOrItemRet.PrefVendorRef, prefVendorStr, False, False, False)

        itemRet = pOrItemRet

        QBGetVal(pOrItemRet.PrefVendorRef, prefVendorStr, False, False, False)

        itemRet = pOrItemRet

        QBGetVal(itemRet.Name, nameStr, False, False, False)
        itemName = nameStr
        QBGetVal(itemRet.FullyQualifiedName, fullNameStr, False, False, False)
        itemFullName = fullNameStr
        QBGetVal(itemRet.UnitPrice, PriceStr, False, False, False)
        QBGetVal(itemRet.PurchaseCost, CostStr, False, False, False)
        QBGetVal(itemRet.Description, descStr, False, False, False)
        QBGetVal(itemRet.PurchaseDesc, purchaseDescStr, False, False, False)
        QBGetValRN(itemRet.IncomeAccountRef, incomeAcctStr, False, False)
        QBGetValRN(itemRet.ExpenseAccountRef, expenseAcctStr, False, False)
        QBGetValRN(itemRet.AssetAccountRef, assetAcctStr, False, False)

        itemId = itemRet.Id
        syncTokenStr = itemRet.SyncToken

        ' OrElse stops at the first match. These four codes each store the item in its own holder
        ' and jump straight to Still_Good, with itemRet still the input.
        If itemType = 8 OrElse itemType = 4 OrElse itemType = 5 OrElse itemType = 0 Then
            WhereAt = "GIRFOT,  typ=" & itemType
            If itemType = 8 Then
                ItemServiceRet = pOrItemRet
                QBGetVal(ItemServiceRet.Name, itemName, False, False, False)
                QBGetVal(ItemServiceRet.FullyQualifiedName, itemFullName, False, False, False)
                QBGetVal(ItemServiceRet.Id, itemId, False, False, False)
                nopok = nopok
            ElseIf itemType = 4 Then
                ItemInventoryRet = pOrItemRet
                QBGetVal(ItemInventoryRet.Name, itemName, False, False, False)
                itemFullName = itemName
                prefVendorStr = ""

                QBGetVal(ItemInventoryRet.FullyQualifiedName, itemFullName, False, False, False)

                QBGetValFN(ItemInventoryRet.PrefVendorRef, prefVendorStr, False, False)

                QBGetVal(ItemInventoryRet, prefVendorStr, False, False, False)

                QBGetVal(ItemInventoryRet.Id, itemId, False, False, False)
                nopok = nopok
            ElseIf itemType = 0 Then
                ItemInventoryAssemblyRet = pOrItemRet
                QBGetVal(ItemInventoryAssemblyRet.Name, itemName, False, False, False)
                QBGetVal(ItemInventoryAssemblyRet.FullyQualifiedName, itemFullName, False, False, False)

                QBGetValFN(ItemInventoryAssemblyRet.PrefVendorRef, prefVendorStr, False, False)

                QBGetVal(ItemInventoryAssemblyRet, prefVendorStr, False, False, False)
                QBGetVal(ItemInventoryAssemblyRet.Id, itemId, False, False, False)
                nopok = nopok
            ElseIf itemType = 5 Then
                ItemNonInventoryRet = pOrItemRet
                QBGetVal(ItemNonInventoryRet.Name, itemName, False, False, False)
                QBGetVal(ItemNonInventoryRet.FullyQualifiedName, itemFullName, False, False, False)
                QBGetVal(ItemNonInventoryRet.Id, itemId, False, False, False)
                nopok = nopok
            Else
                Msg = "Bad ortype"
                fnDebug(Msg, 5, False, True, True, False, False)
                pOutReason = Msg
                GoTo CheckMate2
            End If
            GoTo Still_Good
        End If

        ' Reached only by codes outside the first group. itemRet is cleared, so code 10 and any
        ' code not listed return Nothing.
        itemRet = Nothing

        If itemType = 10 Then
            WhereAt = "GIRFOT,  Disc"
        ElseIf itemType = 3 Then
            itemRet = pOrItemRet
        ElseIf itemType = 12 Then
            itemRet = pOrItemRet
        ElseIf itemType = 11 Then
            itemRet = pOrItemRet
        ElseIf itemType = 7 Then
            itemRet = pOrItemRet
        ElseIf itemType = 6 Then
            itemRet = pOrItemRet
        ElseIf itemType = 9 Then
            itemRet = pOrItemRet
        ElseIf itemType = 2 Then
            itemRet = pOrItemRet
        End If

        If Not (itemRet Is Nothing) Then
            QBGetVal(itemRet.Name, itemName, False, False, False)
            itemFullName = itemName
            prefVendorStr = ""

            ' The empty branches cover every code that leaves itemRet set except 9, so only code 9
            ' reaches the full-name and vendor reads.
            If itemType = 3 Then
            ElseIf itemType = 11 Then
            ElseIf itemType = 12 Then
            ElseIf itemType = 10 Then
            ElseIf itemType = 2 Then
            ElseIf itemType = 10 Then
            ElseIf itemType = 6 Then
            ElseIf itemType = 7 Then
            Else
                nopok = nopok
                itemFullName = ""

                On Error Resume Next

                Err.Clear()

                ' The test is wrapped in ar_FullNameIsNothing under Resume Next. If the call
                ' itself fails, execution enters the Then block, so the name is used and Ern/Erd
                ' keep the error.
                If ar_FullNameIsNothing(itemRet) Then
                    Ern = Err.Number
                    Erd = Err.Description
                    On Error GoTo Check_Mate
                    QBGetVal(itemRet.Name, itemFullName, False, False, False)
                Else
                    On Error GoTo Check_Mate
                    QBGetVal(itemRet.FullyQualifiedName, itemFullName, False, False, False)
                End If
                prefVendorStr = ""
                On Error Resume Next
                QBGetValFN(itemRet.PrefVendorRef, prefVendorStr, False, False)
                On Error GoTo Check_Mate
            End If

            WhereAt = "GIRFOT,  est 3456"
            QBGetVal(itemRet.Description, descStr, False, False, False)

            WhereAt = "GIRFOT,  IO 12121"
            itemId = itemRet.Id
            syncTokenStr = itemRet.SyncToken
        End If
        WhereAt = "GIRFOT,  Not IO 3444"

' Both paths meet here. The name, full name, description, cost and price stored below come from
' these direct reads of itemRet.
Still_Good:
        WhereAt = "GIRFOT,  Not IO 1"
        If Not itemRet Is Nothing Then
            itemId = itemRet.Id
            syncTokenStr = itemRet.SyncToken

            descStr = ""

            ' PriceStr, CostStr, CostAmtStr, CostDbl and CostAmtDbl are members outside this
            ' method; clearing them first stops an earlier item's values from carrying over when a
            ' read fails.
            PriceStr = ""
            CostStr = ""
            CostAmtStr = ""
            CostDbl = 0
            CostAmtDbl = 0
            descStr = itemRet.Description
            nameStr = itemRet.Name
            fullNameStr = itemRet.FullyQualifiedName
            QBGetVal(itemRet.PurchaseCost, CostStr, False, False, False)
            QBGetVal(itemRet.UnitPrice, PriceStr, False, False, False)
            WhereAt = "GIRFOT Try Sales tax code "

            ' The tax code and, below, the type and sales-and-purchase flag are written at
            ' ItemXndx whether or not add or update was asked for.
            ItemXTaxCodeAR(ItemXndx) = GetItemTaxCode(itemRet, "")
            fnDebug("Get ItemRet From Or Type new  tax code=" & ItemXTaxCodeAR(ItemXndx) & " tax=" & ItemXTaxableAR(ItemXndx) & " item=" & fullNameStr & " ndx=" & ItemXndx, 8, False, True, True, False, False)
            WhereAt = "GIRFOT,  Not IO 2"

            If Len(descStr) = 0 Then
                nopok = nopok
            End If
            ' Each name falls back to the other, so a blank full name stores the short name.
            If Len(fullNameStr) = 0 Then
                fullNameStr = nameStr
            End If
            If Len(nameStr) = 0 Then
                nameStr = fullNameStr
            End If
            WhereAt = "GIRFOT,  Not IO 4"
            On Error Resume Next

            ItemXSalesAndPurchaseAR(ItemXndx) = True
            On Error GoTo Check_Mate

            ' Always runs; the named locals only label the arguments passed to CheckItemXBounds.
            If 1 = 1 Then
                Dim pEndThis As Boolean = False
                Dim pStartThis As Integer = 200
                Dim pContinueThis As Integer = 100
                Dim pCounter As Integer = -33
                CheckItemXBounds(pEndThis, pStartThis, pContinueThis, pCounter, False, False, "")
            End If

            ItemXTypeAR(ItemXndx) = pOrItemRet.Type
            If pUpdateItemX OrElse pAddItemX Then
                ItemXDescAR(itemNdx) = descStr
                ItemXDescAR(itemNdx) = purchaseDescStr
                ItemXFNAR(itemNdx) = fullNameStr
                ItemXTypeAR(itemNdx) = itemType
                ItemXNameAR(itemNdx) = nameStr
                ItemXIDAR(itemNdx) = itemId
                ItemXConfirmedAR(itemNdx) = True
                ItemXConfirmedRecentAR(itemNdx) = True

                ItemXPriceAR(itemNdx) = PriceStr
                ItemXCostAR(itemNdx) = CostStr
                ItemXIDAR(itemNdx) = itemId
                ItemXSyncTokenAR(itemNdx) = itemRet.SyncToken
                ItemXPrefVendorAR(itemNdx) = prefVendorStr
                ItemXTypeAR(itemNdx) = itemType

                'ARTC Make Tax Code same in Item and Aritem
                ItemXTaxCodeAR(itemNdx) = GetItemTaxCode(itemRet, "")
                fnDebug("Get ItemRet From Or Type new 222 tax code=" & ItemXTaxCodeAR(itemNdx) & " Item=" & fullNameStr & " ndx=" & itemNdx, 8, False, True, True, False, False)

                ' Creation time is stored only when CreateTimeSpecified is set. Modification time
                ' is written every time.
                If itemRet.MetaData.CreateTimeSpecified Then
                    ItemXDateTimeCreatedStrAR(itemNdx) = Format(itemRet.MetaData.CreateTime, "yyyy-MM-dd HH:mm:ss")
                End If
                ItemXDateTimeModStrAR(itemNdx) = Format(itemRet.MetaData.LastUpdatedTime, "yyyy-MM-dd HH:mm:ss")

                ' Only an add moves ItemXndx to the next free slot.
                If pAddItemX Then
                    ItemXndx = ItemXndx + 1
                End If
            End If

        Else
            nopok = nopok

        End If
        GetItemRetFromOrType1 = itemRet
CheckMate2:
        Exit Function
Check_Mate:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Get Item Ret From OR Type Err=" & CStr(Ern) & " " & Erd
        ' qbErrNotInVer errors continue at the next statement. In MyTesting mode, Stop then Resume
        ' retries the statement. Otherwise, after reporting, the function ends returning Nothing.
        If Err.Number = qbErrNotInVer Then
            Resume Next
        End If
        If MyTesting Then
            Stop
            Resume
        End If
        Msg = "Error occurred " & vbCrLf & Msg

        pOutReason = Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)

    End Function

    ''' <summary>
    ''' Isolates the null test so that a failure while reading the property surfaces as a catchable
    ''' error at the call site.
    ''' </summary>
    Private Shared Function ar_FullNameIsNothing(ByVal pItem As Intuit.Ipp.Data.Item) As Boolean
        Return pItem.FullyQualifiedName Is Nothing
    End Function

    ''' <summary>
    ''' Returns True when the slot is filled and AddItemToAR succeeds. It returns False when bStop
    ''' is set, when AddItemToAR fails, when the item's type string is not recognized, or on an
    ''' error.
    ''' </summary>
    Public Shared Function AddItemToARandCollection(ByVal pItem As String, ByVal pOrObj As Intuit.Ipp.Data.Item,
                                             ByRef pItemType As Intuit.Ipp.Data.ItemTypeEnum,
                                             Optional ByVal pObjRet As Object = Nothing,
                                             Optional ByVal pNdx As Integer = -9999, Optional ByVal pAddToCol As Boolean = False,
                                             Optional ByRef pCol As Collection = Nothing,
                                             Optional ByRef pOutReason As String = "") As Boolean
        'Add Item to collection of items to be invoiced on the AR Item Loop
        Dim tmpNdx As Integer
        ' The slot is ItemXndx unless pNdx is 0 or more. Example: ItemXndx = 7 and pNdx = -9999
        ' give slot 7.
        Dim myArNdx As Integer
        Dim cItem As Intuit.Ipp.Data.Item
        Dim tempStr As String = ""
        Dim tShortName As String = ""
        Dim tItemListID As String
        Dim tEdit As String

        On Error GoTo Check_Mate

        pOutReason = ""

        'Add item to the items list for the creation of the invoice later
        myArNdx = ItemXndx
        WhereAt = "ARTARC, Entered " & pItem
        If pNdx > -1 Then
            myArNdx = pNdx
        End If
        ' pOrObj is used only when pObjRet is Nothing; otherwise pObjRet wins. If both are
        ' Nothing, only the names, product ID and zero quantities are written.
        If Not pOrObj Is Nothing AndAlso pObjRet Is Nothing Then
            cItem = pOrObj
        Else
            cItem = pObjRet

        End If

        tItemListID = ListID

        tEdit = EditSequence

        ' Passes CheckItemXBounds an index 30 past the slot being filled.
        tmpNdx = myArNdx + 30

        Dim pItemOrType As Intuit.Ipp.Data.ItemTypeEnum

        CheckItemXBounds(False, 200, 100, tmpNdx, False, False, "")

        ItemObj = cItem
        WhereAt = "After Items"

        ' The short name is the last colon-separated segment. Example: "Parts:Bolts:Hex" splits
        ' into three parts, UBound 2, giving "Hex".
        sAR = Split(pItem, ":")
        sarCnt = UBound(sAR)

        tShortName = pItem
        If sarCnt > -1 Then
            tShortName = sAR(sarCnt)
        End If

        ItemXNameAR(myArNdx) = tShortName
        ItemXFNAR(myArNdx) = pItem

        ItemXDBProdIDAR(myArNdx) = TheDBProductID

        ' Quantities start at zero so they stay defined when the item gives no values.
        ItemXQtyOnHandDblAR(myArNdx) = CStr(0)
        ItemXQtyOnOrderDblAR(myArNdx) = CStr(0)
        ItemXQtyOnSalesOrderDblAR(myArNdx) = CStr(0)
        If Not (cItem Is Nothing) Then

            QBGetVal(cItem.QtyOnHand, ItemXQtyOnHandDblAR(myArNdx), False, False, False)
            QBGetVal(cItem.QtyOnPurchaseOrder, ItemXQtyOnOrderDblAR(myArNdx), False, False, False)
            ' Temporary text of the caller's type code; it is replaced once the item's own type is
            ' resolved below.
            ItemXTypeStrAR(myArNdx) = CStr(pItemType)
            If pNdx < 0 Then
                ' Setting ThisItemNdx here makes AddItemToAR, given a negative pNdx, fill this
                ' same slot. Example: slot 7 gives ThisItemNdx = 7, AddItemToAR writes slot 7 and
                ' leaves ItemXndx at 8.
                ThisItemNdx = myArNdx
            End If
            If pAddToCol = True Then
                tmpNdx = tmpNdx
            End If

            ' A pending stop exits before AddItemToAR with RetB = 2 and a False result.
            If bStop = True Then
                bStopIgnore = False
                RetB = 2

                GoTo GetOUt
            End If

            If Not AddItemToAR(pItem, pOrObj, cItem, pItemType, pAddToCol, pNdx, pCol, pOutReason) Then
                tmpNdx = tmpNdx
                GoTo GetOUt
            End If

            WhereAt = "After Items 222"

            tShortName = cItem.Type.ToString()
            ' The item's own Type name is mapped back to a code; a negative result means it was
            ' not recognized.
            pItemOrType = GetItemOrirFromString(tShortName, "")
            WhereAt = "After Items 222111"
            If pItemOrType < 0 Then
                Msg = "AITARaC - bad Orir Type=" & tShortName
                pOutReason = Msg
                pOutReason = Msg
                DoErrorsNoReturnStd(Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
                ' Both replies leave through CheckMate2 with a False result; Cancel also posts a
                ' message.
                If RetB = MsgBoxResult.Cancel Then
                    frmMain_lblMsg_Text = "Operation canceled (AITC 120)"
                    GoTo CheckMate2
                Else
                    GoTo CheckMate2
                End If
            End If
            WhereAt = "After Items 222112"
            ItemXTypeAR(myArNdx) = pItemOrType

            If pItemOrType > -1 Then
                ItemXTypeStrAR(myArNdx) = GetItemTypeStringFromOrir(pItemOrType, ItemXTypeCodeAR(myArNdx), "")
            Else
                If MyTesting Then
                    Stop
                End If
            End If

            ' The fifth character of the type string decides whether the preferred vendor is read.
            ' A leading "S" skips the manufacturer part number.
            tempStr = Mid(ItemXTypeStrAR(myArNdx), 5, 1)
            If tempStr = "I" Or tempStr = "A" Or tempStr = "N" Or tempStr = "S" Then
                QBGetValFN(cItem.PrefVendorRef, ItemXPrefVendorAR(myArNdx), False, False)

                If Left(ItemXTypeStrAR(myArNdx), 1) = "S" Then
                Else

                    QBGetVal(cItem.ManPartNum, ItemXMPNAR(myArNdx), False, False, False)

                End If
            End If
            WhereAt = "After Items 222113"
            ItemXDescAR(myArNdx) = Desc
            WhereAt = "After Items 222114"

        End If

        ' Flags an item group when the current slot's type code is 3.
        If ThisItemNdx > -1 Then
            WhereAt = "after items 222555"
            If ItemXTypeAR(ThisItemNdx) = 3 Then
                WhereAt = "after items 222556"
                bIsItemGroup = True
            End If
            WhereAt = "after items 222557"
        End If

        AddItemToARandCollection = True
GetOUt:

CheckMate2:
        ' Logs only on failure or when a reason was set.
        If AddItemToARandCollection = False OrElse pOutReason <> "" Then

            fnDebug("Add Item to AR and Collection Exit " & AddItemToARandCollection & " " & pOutReason, 5, False, True, True, False, False)

        End If
        Exit Function
Check_Mate:

        Ern = Err.Number
        Erd = Err.Description

        Msg = "Add Item To AR and Collection err=" & Ern & " " & Erd & " " & WhereAt

        If MyTesting Then
            ' Error 438, an unsupported member, is skipped in both modes. Other errors stop in
            ' MyTesting mode and retry.
            If Ern = 438 Then
                Resume Next
            End If
            Stop
            If Ern = 438 Then
                Resume Next
            End If

            Resume
        End If
        If Ern = 438 Then
            Resume Next
        End If
        If MyTesting Then
            Stop
            Resume
        End If

        pOutReason = Msg
        pOutReason = Msg
        DoErrorsNoReturnStd(Msg, "ERROR", "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)

        ' After reporting, the function leaves through GetOUt, returning False.
        Resume GetOUt
    End Function

End Class
