' Turns an Intuit.Ipp Item into entries of the class-wide ItemX parallel arrays, and provides two
' helpers used alongside that work. GetItemRetFromOrType2 reads the item's name, full name, ids
' and references and branches on its ItemTypeEnum. When asked to add or update, it writes one slot
' of the arrays at an index it chooses. Before writing, it calls CheckItemXBounds so the slot
' exists, and it calls GetItemTaxCode to fill the tax columns. GetItemTaxCode writes its own
' results at the current ItemXndx, so ItemXndx must already point inside the arrays.
' GetItemOrirFromString maps free text to an ItemTypeEnum, and all three functions report errors
' through shared Ern, Erd and Msg fields and DoErrorsNoReturn.
Imports Microsoft.VisualBasic
Imports System
Imports System.Linq
Imports System.Reflection
Imports System.Web

Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.LinqExtender
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Utility
Imports Intuit.Ipp.Security
Imports QBOAPIV3VS2010.CommonGlobalCode
Imports QBOAPIV3VS2010.CommonStubNew
Imports QBOAPIV3VS2010.CommonUtilities
Imports QBOAPIV3VS2010.QuickBooksAPIDotNetStub
Imports QBOAPIV3VS2010.CommonAdminCode

Imports DevDefined.OAuth.Consumer
Imports DevDefined.OAuth.Framework
Imports DevDefined.OAuth.Provider

Partial Public Class QBAPIV3Cl


    ''' <summary>
    ''' Returns pOrItemRet, or Nothing for Discount and for types not named below. The slot written
    ''' is NdxMax: it is pItemNdx when that is zero or more, and ItemXndx when pAddItemX is set.
    ''' Example: with ItemXndx 7 and pAddItemX True, slot 7 is written and ItemXndx ends at 8. With
    ''' pUpdateItemX True and pItemNdx 12, slot 12 is overwritten and ItemXndx is unchanged. With
    ''' neither flag set, only the type and tax columns at ItemXndx change.
    ''' </summary>
    Function GetItemRetFromOrType2(ByRef pOrItemRet As Item, Optional ByRef pAddItemX As Boolean = False, Optional ByRef pUpdateItemX As Boolean = False, Optional ByRef pItemNdx As Integer = 0, Optional ByRef pOutReason As String = "") As Item

        Dim ItemPrefVendor As String
        Dim ItemX As String
        Dim ItemDesc As String
        Dim ItemPurchaseDesc As String
        Dim ItemIncomeACctRef As String
        Dim IteNameX As String
        Dim ItemExpenseACctRef As String
        Dim ItemAssetAcctRef As String
        Dim ItemRet As Item
        Dim ItemX1 As String
        Dim PrefVendorFN As String
        Dim fg As Integer
        Dim WantFN As Boolean
        Dim WantName As Integer
        Dim WantNameX As Integer
        Dim ItemNdx As Integer
        Dim WantNdx As Integer
        Dim YesNdx As Boolean
        Dim NdxMax As Integer
        Dim MyMsg As String
        Dim IsRec As Boolean
        Dim OutErr As Boolean
        Dim ItemID As String
        Dim IsTaxable As Boolean
        Dim ItemSyncToken As String
        Dim ForTesting As Boolean
        Dim ItemType As String
        Dim Orir As ItemTypeEnum
        Dim ItemRcvDone As Boolean

        GetItemRetFromOrType2 = Nothing

        GetItemRetFromOrType2 = Nothing
        MyMsg = ""
        OutErr = False
        ItemPrefVendor = ""
        ItemX = ""
        ItemDesc = ""
        ItemPurchaseDesc = ""
        ItemIncomeACctRef = ""
        ItemExpenseACctRef = ""
        ItemAssetAcctRef = ""
        ItemRet = Nothing
        ItemSyncToken = ""
        ItemID = ""
        ItemType = ""
        PrefVendorFN = ""
        ItemNdx = 0
        ItemX = ""
        ItemX1 = ""
        IteNameX = ""
        ItemNdx = 0
        NdxMax = 0

        'Need to call this function to set the next ndx in the ar
        ' If pAddItemX is set then increment the ndx
        On Error GoTo ErrHandler

        NdxMax = -3
        If pItemNdx > -1 Then
            NdxMax = pItemNdx
        End If
        If pAddItemX Then
            NdxMax = ItemXndx
        End If

        ' Orir drives both Select blocks below; ItemType keeps the enum's text form.
        Orir = pOrItemRet.Type
        ItemType = pOrItemRet.Type.ToString


        ItemRet = Nothing
        ItemDesc = ""
        ItemX = ""
        IteNameX = ""
        ' These reads apply to every type; the Select below re-reads name, full name and Id per
        ' type into the same locals.
        QBGetVal(pOrItemRet.PrefVendorRef, ItemPrefVendor, False, False, False)
        ItemRet = pOrItemRet
        QBGetVal(pOrItemRet.PrefVendorRef, ItemPrefVendor, False, False, False)
        ItemRet = pOrItemRet
        QBGetVal(ItemRet.Name, IteNameX, False, False, False)
        ' Item is a class-level field, so the name read here is also what GetItemTaxCode's debug
        ' line and the later ItemXNameAR write see.
        Item = IteNameX

        QBGetVal(ItemRet.FullyQualifiedName, ItemX, False, False, False)
        ItemX = ItemX
        ' PriceStr and CostStr are class-level fields, not locals.
        QBGetVal(ItemRet.UnitPrice, PriceStr, False, False, False)
        QBGetVal(ItemRet.PurchaseCost, CostStr, False, False, False)

        QBGetVal(ItemRet.Description, ItemDesc, False, False, False)
        QBGetVal(ItemRet.PurchaseDesc, ItemPurchaseDesc, False, False, False)
        QBGetValRN(ItemRet.IncomeAccountRef, ItemIncomeACctRef, False, False)
        QBGetValRN(ItemRet.ExpenseAccountRef, ItemExpenseACctRef, False, False)
        QBGetValRN(ItemRet.AssetAccountRef, ItemAssetAcctRef, False, False)

        ItemID = ItemRet.Id
        ItemSyncToken = ItemRet.SyncToken
        ' The four stock types fill their typed holder field and jump straight to ExitSelect,
        ' skipping the block after End Select. The other listed types keep ItemRet for that block.
        ' Discount, and any type not listed, leaves ItemRet as Nothing, so nothing further is
        ' recorded for it.
        Select Case Orir

            Case ItemTypeEnum.Service, ItemTypeEnum.Inventory, ItemTypeEnum.NonInventory, ItemTypeEnum.Assembly
                WhereAt = "GIRFOT,  typ=" & Orir

                If (Orir = ItemTypeEnum.Service) Then
                    ItemServiceRet = pOrItemRet
                    QBGetVal(ItemServiceRet.Name, IteNameX, False, False, False)
                    Item = IteNameX
                    QBGetVal(ItemServiceRet.FullyQualifiedName, ItemX, False, False, False)
                    ItemX = ItemX
                    QBGetVal(ItemServiceRet.Id, ItemID, False, False, False)
                    ItemNdx = ItemNdx
                    GoTo ExitSelect
                ElseIf (Orir = ItemTypeEnum.Inventory) Then
                    ItemInventoryRet = pOrItemRet
                    QBGetVal(ItemInventoryRet.Name, IteNameX, False, False, False)
                    Item = IteNameX
                    ItemX = Item
                    ItemX1 = ""
                    QBGetVal(ItemInventoryRet.FullyQualifiedName, ItemX, False, False, False)
                    ItemX = ItemX
                    QBGetValFN(ItemInventoryRet.PrefVendorRef, ItemX1, False, False)
                    QBGetVal(ItemInventoryRet.PrefVendorRef, ItemX1, False, False, False)
                    QBGetVal(ItemInventoryRet.Id, ItemID, False, False, False)
                    ItemNdx = ItemNdx
                    GoTo ExitSelect
                ElseIf (Orir = ItemTypeEnum.Assembly) Then
                    ItemInventoryAssemblyRet = pOrItemRet
                    QBGetVal(ItemInventoryAssemblyRet.Name, IteNameX, False, False, False)
                    Item = IteNameX
                    QBGetVal(ItemInventoryAssemblyRet.FullyQualifiedName, ItemX, False, False, False)
                    ItemX = ItemX
                    QBGetValFN(ItemInventoryAssemblyRet.PrefVendorRef, ItemX1, False, False)
                    QBGetVal(ItemInventoryAssemblyRet.PrefVendorRef, ItemX1, False, False, False)
                    QBGetVal(ItemInventoryAssemblyRet.Id, ItemID, False, False, False)
                    ItemNdx = ItemNdx
                    GoTo ExitSelect
                ElseIf (Orir = ItemTypeEnum.NonInventory) Then
                    ItemNonInventoryRet = pOrItemRet
                    QBGetVal(ItemNonInventoryRet.Name, IteNameX, False, False, False)
                    Item = IteNameX
                    QBGetVal(ItemNonInventoryRet.FullyQualifiedName, ItemX, False, False, False)
                    ItemX = ItemX
                    QBGetVal(ItemNonInventoryRet.Id, ItemID, False, False, False)
                    ItemNdx = ItemNdx
                    GoTo ExitSelect
                Else
                    Msg = "Bad ortype"
                    fnDebug(Msg, 5, False, True, True, False, False)
                    pOutReason = Msg
                    GoTo ExitFunction
                End If
            Case Else
                ' Discount only records WhereAt, so ItemRet stays Nothing and the call returns
                ' Nothing without touching the arrays.
                ItemRet = Nothing
                If (Orir = ItemTypeEnum.Discount) Then
                    WhereAt = "GIRFOT,  Disc"
                ElseIf (Orir = ItemTypeEnum.Group) Then
                    ItemRet = pOrItemRet
                ElseIf (Orir = ItemTypeEnum.TaxGroup) Then
                    ItemRet = pOrItemRet
                ElseIf (Orir = ItemTypeEnum.Tax) Then
                    ItemRet = pOrItemRet
                ElseIf (Orir = ItemTypeEnum.Payment) Then
                    ItemRet = pOrItemRet
                ElseIf (Orir = ItemTypeEnum.OtherCharge) Then
                    ItemRet = pOrItemRet
                ElseIf (Orir = ItemTypeEnum.Subtotal) Then
                    ItemRet = pOrItemRet
                ElseIf (Orir = ItemTypeEnum.FixedAsset) Then
                    ItemRet = pOrItemRet
                End If
        End Select
        If (Not IsNothing(ItemRet)) Then
            QBGetVal(ItemRet.Name, IteNameX, False, False, False)
            Item = IteNameX
            ItemX = Item
            ItemX1 = ""
            Select Case Orir
                ' Of the types that reach this point with ItemRet set, only Subtotal falls to Case
                ' Else, so the full-name fallback below runs for Subtotal alone.
                Case ItemTypeEnum.Group, ItemTypeEnum.Tax, ItemTypeEnum.TaxGroup, ItemTypeEnum.Discount, ItemTypeEnum.FixedAsset, ItemTypeEnum.Discount, ItemTypeEnum.OtherCharge, ItemTypeEnum.Payment
                Case Else

                    ItemNdx = ItemNdx
                    ItemX = ""
                    ' Resume Next guards the FullyQualifiedName test; when it is Nothing, the
                    ' plain Name is used instead, and Ern and Erd capture anything the test
                    ' raised.
                    On Error Resume Next
                    Err.Clear()
                    If IsNothing(ItemRet.FullyQualifiedName) Then
                        Ern = Err.Number
                        Erd = Err.Description
                        On Error GoTo ErrHandler
                        QBGetVal(ItemRet.Name, ItemX, False, False, False)
                        ItemX = ItemX
                    Else
                        On Error GoTo ErrHandler
                        QBGetVal(ItemRet.FullyQualifiedName, ItemX, False, False, False)
                        ItemX = ItemX
                    End If
                    ItemX1 = ""
                    ' Under Resume Next, a failing PrefVendorRef lookup does not stop the item
                    ' from being processed.
                    On Error Resume Next
                    QBGetValFN(ItemRet.PrefVendorRef, ItemX1, False, False)
                    On Error GoTo ErrHandler


            End Select

            WhereAt = "GIRFOT,  est 3456"
            If (Not IsNothing(ItemRet.FullyQualifiedName)) Then
            End If
            WhereAt = "GIRFOT,  IO 12121"
            ItemID = ItemRet.Id
            ItemSyncToken = ItemRet.SyncToken
        End If
        WhereAt = "GIRFOT,  Not IO 3444"
' Reached by the GoTo from each stock-type branch and by fall-through from the other types.
ExitSelect:
        WhereAt = "GIRFOT,  Not IO 1"
        If Not IsNothing(ItemRet) Then

            ItemID = ItemRet.Id
            ItemSyncToken = ItemRet.SyncToken
            ItemDesc = ""
            PriceStr = ""
            CostStr = ""
            CostAmtStr = ""
            CostDbl = 0.0
            CostAmtDbl = 0.0


            On Error Resume Next

            ' An item whose FullyQualifiedName is Nothing leaves ItemX as Nothing here, and the
            ' Len test below treats that as empty.
            ItemX = ItemRet.FullyQualifiedName

            On Error GoTo ErrHandler
            WhereAt = "GIRFOT Try Sales tax code "
            ' GetItemTaxCode stores the tax code and taxable flag at the ItemXndx slot itself, so
            ' this assignment and the debug line describe ItemXndx, not NdxMax.
            ItemXTaxCodeAR(ItemXndx) = GetItemTaxCode(ItemRet)
            fnDebug("Get ItemRet From Or Type new  tax code=" & ItemXTaxCodeAR(ItemXndx) & " tax=" & ItemXTaxableAR(ItemXndx) & " item=" & ItemX & " ndx=" & ItemXndx, 8, False, True, True, False, False)

            WhereAt = "GIRFOT,  Not IO 2"
            If Len(ItemDesc) = 0 Then
                fg = fg
            End If
            ' Each name fills the other when empty. Example: ItemX empty and ItemX1 "ABC" ends
            ' with both set to "ABC". ItemX1 holds only what the PrefVendorRef reads put there.
            If Len(ItemX) = 0 Then
                ItemX = ItemX1
            End If
            If Len(ItemX1) = 0 Then
                ItemX1 = ItemX
            End If
            WhereAt = "GIRFOT,  Not IO 4"
            WantFN = False
            WantName = 200
            WantNameX = 100
            WantNdx = -33
            YesNdx = False
            ' Grows the arrays before any slot is written once ItemXndx has reached the upper
            ' bound. WantFN False means no reset, and WantNdx -33 makes it check ItemXndx.
            CheckItemXBounds(WantFN, WantName, WantNameX, WantNdx, False, False, "")

            ' Runs on every call with a non-Nothing ItemRet, even when neither flag is set.
            ItemXTypeAR(ItemXndx) = pOrItemRet.Type

            If pUpdateItemX OrElse pAddItemX Then ' Update the item ar

                ItemXDescAR(NdxMax) = ItemDesc
                ItemXFNAR(NdxMax) = ItemX
                ItemXTypeAR(NdxMax) = Orir
                ItemXNameAR(NdxMax) = Item
                ItemXIDAR(NdxMax) = ItemID
                ItemXConfirmedAR(NdxMax) = True
                ItemXConfirmedRecentAR(NdxMax) = True
                ItemXPriceAR(NdxMax) = PriceStr
                ItemXCostAR(NdxMax) = CostStr
                ItemXIDAR(NdxMax) = ItemID
                ItemXSyncTokenAR(NdxMax) = ItemRet.SyncToken
                ItemXPrefVendorAR(NdxMax) = ItemPrefVendor
                ItemXTypeAR(NdxMax) = Orir
                ' Called again with pOrItemRet: it rewrites the ItemXndx tax slot, and its return
                ' is stored at NdxMax, so both slots get the same code.
                ItemXTaxCodeAR(NdxMax) = GetItemTaxCode(pOrItemRet)
                fnDebug("Get ItemRet From Or Type new 222 tax code=" & ItemXTaxCodeAR(NdxMax) & " tax=" & ItemXTaxableAR(NdxMax) & " Item=" & ItemX & " ndx=" & NdxMax, 8, False, True, True, False, False)

                ' Timestamps are kept as sortable 24-hour text, year first.
                ItemXDateTimeCreatedStrAR(NdxMax) = Format(ItemRet.MetaData.CreateTime, "yyyy-MM-dd HH:mm:ss")
                ItemXDateTimeModStrAR(NdxMax) = Format(ItemRet.MetaData.LastUpdatedTime, "yyyy-MM-dd HH:mm:ss")
                QBGetVal(ItemRet.Sku, ItemXSKUAR(NdxMax), False, False, False)


                ' Only an add advances ItemXndx, so the next add lands in the following slot; an
                ' update leaves it alone.
                If pAddItemX Then
                    ItemXndx = ItemXndx + 1
                End If
            End If
        Else
            n = n
        End If
        GetItemRetFromOrType2 = ItemRet
ExitFunction:
        Exit Function

' Error code qbErrNotInVer resumes at the next statement, so that one failing step does not end
' the call. In testing mode, the debugger stops and the failing line is retried. Otherwise the
' message goes to pOutReason and DoErrorsNoReturn, and the function returns the result set so far,
' normally Nothing.
ErrHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Get Item Ret From OR Type Err=" & CStr(Ern) & " " & Erd
        If Err.Number = qbErrNotInVer Then
            Resume Next
        End If
        If MyTesting Then
            Stop
            Resume
        End If
        Msg = "Error occurred " + vbCrLf + Msg
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "CRITICAL" + vbTab + Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        GoTo ExitFunction
    End Function

    ''' <summary>
    ''' Reads pItemObj's sales tax code and Taxable flag into ItemXTaxCodeAR and ItemXTaxableAR at
    ''' ItemXndx and returns the stored code. If the code comes back empty and QBCountry is "US", it
    ''' falls back to "Tax" or "Non" from Taxable. Example: no code with Taxable True returns "Tax".
    ''' Outside the US, an empty code stays empty. A Nothing item returns an empty string and is
    ''' only logged.
    ''' </summary>
    Shared Function GetItemTaxCode(ByRef pItemObj As Item, Optional ByRef pOutReason As String = "") As String
        Dim ItemX As String
        Dim fg As Integer

        Dim ItemDesc1 As String

        fg = 0
        GetItemTaxCode = ""
        On Error GoTo ErrHandler

        If IsNothing(pItemObj) Then
            Msg = ("Get Item Tax Code the object is nothing ")
            fnDebug(Msg, 5, False, True, True, False, False)
        Else

            QBGetValRN(pItemObj.SalesTaxCodeRef, ItemXTaxCodeAR(ItemXndx), False, False)
            ItemXTaxableAR(ItemXndx) = pItemObj.Taxable

            If ItemXTaxCodeAR(ItemXndx) = "" AndAlso QBCountry = "US" Then ' Try to set the tax let
                If pItemObj.Taxable Then
                    ItemXTaxCodeAR(ItemXndx) = "Tax"
                Else
                    ItemXTaxCodeAR(ItemXndx) = "Non"
                End If
            End If
            GetItemTaxCode = ItemXTaxCodeAR(ItemXndx)
        End If
        ' This line also runs for a Nothing item and reads both arrays at ItemXndx, so they must
        ' already be allocated at that index.
        fnDebug("Get Item Tax Code exit " + GetItemTaxCode + " tax code=" & ItemXTaxCodeAR(ItemXndx) & " taxable=" & ItemXTaxableAR(ItemXndx) & " Item=" & Item & " ndx=" & ItemXndx, 8, False, True, True, False, False)
ExitFunction:
        Exit Function

' Codes qbErrNotInVer and 438 resume at the next statement in both modes. Other errors stop the
' debugger in testing mode, or are reported and return the code set so far.
ErrHandler:
        Ern = Err.Number
        Erd = Err.Description

        Msg = "Get Item Tax Code err=" & CStr(Ern) & " " & Erd + vbCrLf + WhereAt
        If MyTesting Then
            If Ern = qbErrNotInVer Or Ern = 438 Then
                Resume Next
            End If
            Stop
            If Ern = qbErrNotInVer Or Ern = 438 Then
                Resume Next
            End If
            GoTo ExitFunction
            Resume
        Else
            If Ern = qbErrNotInVer Or Ern = 438 Then
                Resume Next
            End If
            pOutReason = Msg
            DoErrorsNoReturn(Msg, "ERROR" + vbTab + vbTab + Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
            GoTo ExitFunction

        End If


    End Function

    ''' <summary>
    ''' Maps text to ItemTypeEnum by case-insensitive substring tests. It returns -3 when nothing
    ''' matches, and returns the enum's zero value with pOutReason "Blank" for an empty string.
    ''' Longer names are tested before the shorter names they contain: "NonInventory" upper-cases to
    ''' "NONINVENTORY", which also contains "INVENTORY", and "TaxGroup" contains both "GROUP" and
    ''' "TAX". Reordering the tests therefore changes results.
    ''' </summary>
    Shared Function GetItemOrirFromString(ByRef pString As Object, Optional ByRef pOutReason As String = "") As ItemTypeEnum
        Dim res As String
        WhereAt = "GIORIR starting"
        On Error GoTo ErrHandler
        If pString = "" Then
            pOutReason = "Blank"
            GoTo ExitFunction
        Else

            GetItemOrirFromString = -3

            res = UCase(pString)

            ' InStr returns a 1-based position or 0, and If treats any nonzero position as True.
            If InStr(res, "ASSEMBLY") Then
                GetItemOrirFromString = ItemTypeEnum.Assembly
            ElseIf InStr(res, "DISCOUNT") Then
                GetItemOrirFromString = ItemTypeEnum.Discount
            ElseIf InStr(res, "TAXGROUP") Then
                GetItemOrirFromString = ItemTypeEnum.TaxGroup
            ElseIf InStr(res, "GROUP") Then
                GetItemOrirFromString = ItemTypeEnum.Group
            ElseIf InStr(res, "OTHERCHARGE") Then
                GetItemOrirFromString = ItemTypeEnum.OtherCharge
            ElseIf InStr(res, "NONINVENTORY") Then
                GetItemOrirFromString = ItemTypeEnum.NonInventory

            ElseIf InStr(res, "INVENTORY") Then
                GetItemOrirFromString = ItemTypeEnum.Inventory
            ElseIf InStr(res, "PAYMENT") Then
                GetItemOrirFromString = ItemTypeEnum.Payment
            ElseIf InStr(res, "TAX") Then
                GetItemOrirFromString = ItemTypeEnum.Tax
            ElseIf InStr(res, "SERVICE") Then
                GetItemOrirFromString = ItemTypeEnum.Service
            ElseIf InStr(res, "SUBTOTAL") Then
                GetItemOrirFromString = ItemTypeEnum.Subtotal
            ElseIf InStr(res, "FIXEDASSET") Then
                GetItemOrirFromString = ItemTypeEnum.FixedAsset
            End If
            WhereAt = "GIORIR Ending"
        End If

ExitFunction:
        Exit Function

' After reporting, this handler always leaves through Resume ExitFunction, keeping whatever result
' was set before the error.
ErrHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Get Item Orir From String Err=" & CStr(Ern) & " " & Erd & " " & WhereAt

        If MyTesting Then
            Stop
            Resume
        End If
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" + vbTab + vbTab + vbTab + vbTab + Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Resume ExitFunction
    End Function

End Class
