' Maps item-type tag text to the Intuit IPP ItemTypeEnum and back, and reads the type off an Item
' object. Each function uses On Error GoTo and records its progress in the shared WhereAt field.
' On an error it builds Msg from Err, hands it back through pOutReason and reports it through
' DoErrorsNoReturn. When MyTesting is True it first breaks into the debugger and then resumes at
' the failing statement.
Imports System.Data.SqlClient
Imports System.Data.SqlDbType
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.LinqExtender
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.Security
Imports QBOAPIV3VS2010.GenDelReadCodes.GenEnums
Imports QBOAPIV3VS2010.CommonQBCode
Imports System.Runtime.InteropServices
Imports System.Xml.XPath

Partial Public Class QBCommonCL

    Public Function GetItemOrirFromString(ByRef pString As Object, Optional ByRef pOutReason As String = "") As Intuit.Ipp.Data.ItemTypeEnum
        ' takes refname from search and finds out what type of object it belongs and returns the orb
        WhereAt = "GIORIR starting"
        On Error GoTo myerror1
        Dim Itm As String
        Dim pOrir As Intuit.Ipp.Data.ItemTypeEnum
        ' The value returned is pOrir, not the function name, so unmatched text yields -3.
        GetItemOrirFromString = -2
        pOrir = -3
        ' Upper-casing makes the match case-insensitive, and InStr checks for a substring, so a
        ' tag with a suffix such as "ItemServiceRet" still matches.
        Itm = UCase(pString) ' first lets make all of these upper case

        ' The order matters because a longer tag holds a shorter one. "ItemInventoryAssemblyRet"
        ' also contains ITEMINVENTORY, and "ItemSalesTaxGroup" also contains ITEMSALESTAX, so each
        ' longer name has to be tested before its prefix.
        If InStr(Itm, "ITEMINVENTORYASSEMBLY") <> 0 Then
            pOrir = Intuit.Ipp.Data.ItemTypeEnum.Assembly
        ElseIf InStr(Itm, "ITEMDISCOUNT") <> 0 Then
            pOrir = Intuit.Ipp.Data.ItemTypeEnum.Discount
        ElseIf InStr(Itm, "ITEMGROUP") <> 0 Then
            pOrir = Intuit.Ipp.Data.ItemTypeEnum.Group
        ElseIf InStr(Itm, "ITEMINVENTORY") <> 0 Then
            pOrir = Intuit.Ipp.Data.ItemTypeEnum.Inventory
        ElseIf InStr(Itm, "ITEMOTHERCHARGE") <> 0 Then
            pOrir = Intuit.Ipp.Data.ItemTypeEnum.OtherCharge
        ElseIf InStr(Itm, "ITEMNONINVENTORY") <> 0 Then
            pOrir = Intuit.Ipp.Data.ItemTypeEnum.NonInventory
        ElseIf InStr(Itm, "ITEMPAYMENT") <> 0 Then
            pOrir = Intuit.Ipp.Data.ItemTypeEnum.Payment
        ElseIf InStr(Itm, "ITEMSALESTAXGROUP") <> 0 Then
            pOrir = Intuit.Ipp.Data.ItemTypeEnum.TaxGroup
        ElseIf InStr(Itm, "ITEMSALESTAX") <> 0 Then
            pOrir = Intuit.Ipp.Data.ItemTypeEnum.Tax
        ElseIf InStr(Itm, "ITEMSERVICE") <> 0 Then
            pOrir = Intuit.Ipp.Data.ItemTypeEnum.Service
        ElseIf InStr(Itm, "ITEMSUBTOTAL") <> 0 Then
            pOrir = Intuit.Ipp.Data.ItemTypeEnum.Subtotal
        ElseIf InStr(Itm, "ITEMFIXEDASSET") <> 0 Then
            pOrir = Intuit.Ipp.Data.ItemTypeEnum.FixedAsset
        Else
            ' No enum is set here, so pOrir keeps -3 and only the reason text tells the caller
            ' why.
            pOutReason = ("GIOFS, Not Found " & pString)
        End If

        WhereAt = "GIORIR Ending"
myexit1:
        Return pOrir
myerror1:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Get Item Orir From String Err=" & CStr(Ern) & " " & Erd & " " & WhereAt
        ' Under testing, Stop halts in the debugger and Resume retries the statement that raised
        ' the error.
        If MyTesting = True Then Stop : Resume

        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        ' Control returns through myexit1, so after an error the caller gets whatever pOrir held,
        ' usually -3.
        Resume myexit1

    End Function
    ''' <summary>
    ''' Gives the tag name for an item type, plus a short code in pOutTypeCode, which is reset to an
    ''' empty string first.
    ''' </summary>
    Public Function GetItemTypeStringFromOrir(ByRef pTT As Intuit.Ipp.Data.ItemTypeEnum, Optional ByRef pOutTypeCode As Object = Nothing, Optional ByRef pOutReason As String = "") As String
        On Error GoTo myerror1
        WhereAt = "GITTSFO starting"
        pOutTypeCode = ""
        Dim Itm As String = ""
        Select Case pTT
            Case Intuit.Ipp.Data.ItemTypeEnum.Inventory ' "itemInventory"
                Itm = "ItemInventory"
                ' Mid(Itm, 5, 1) takes the first letter after "Item", so "ItemInventory" gives
                ' "I", "ItemNonInventory" gives "N" and "ItemService" gives "S".
                pOutTypeCode = Mid(Itm, 5, 1)
            Case Intuit.Ipp.Data.ItemTypeEnum.Assembly ' "itemInventoryAssembly"
                Itm = "ItemInventoryAssembly"
                ' Assembly is given "A" directly because the fifth letter would be "I", the same
                ' as Inventory.
                pOutTypeCode = "A"
            Case Intuit.Ipp.Data.ItemTypeEnum.NonInventory ' "itemNonInventory"
                Itm = "ItemNonInventory"
                pOutTypeCode = Mid(Itm, 5, 1)
            Case Intuit.Ipp.Data.ItemTypeEnum.Service ' "itemService"
                Itm = "ItemService"
                pOutTypeCode = Mid(Itm, 5, 1)
            Case Intuit.Ipp.Data.ItemTypeEnum.Subtotal
                Itm = "ItemSubtotal"
                ' Subtotal is given "T" directly because its fifth letter "S" would match Service.
                pOutTypeCode = "T"
            Case Intuit.Ipp.Data.ItemTypeEnum.Tax ' "ItemSalesTax"
                Itm = "ItemSalesTax"
                ' The sales-tax types use "X" and "XG" instead of the fifth letter "S".
                pOutTypeCode = "X"
            Case Intuit.Ipp.Data.ItemTypeEnum.TaxGroup ' "ItemSalesTaxGroup"
                Itm = "ItemSalesGroupTax"
                pOutTypeCode = "XG"
            Case Intuit.Ipp.Data.ItemTypeEnum.Payment ' "itemPayment"
                Itm = "ItemPayment"
                pOutTypeCode = Mid(Itm, 5, 1)
            Case Intuit.Ipp.Data.ItemTypeEnum.Group ' "itemGroup"

                Itm = "ItemGroup"
                pOutTypeCode = Mid(Itm, 5, 1)

            Case Intuit.Ipp.Data.ItemTypeEnum.OtherCharge ' "itemOtherCharge"
                Itm = "ItemOtherCharge"
                pOutTypeCode = Mid(Itm, 5, 1)
            Case Intuit.Ipp.Data.ItemTypeEnum.Discount ' "itemDiscount"
                Itm = "ItemDiscount"
                pOutTypeCode = Mid(Itm, 5, 1)

            Case Intuit.Ipp.Data.ItemTypeEnum.FixedAsset ' "itemFixedAsset"
                Itm = "ItemFixedAsset"
                pOutTypeCode = Mid(Itm, 5, 1)

            ' For any other type, both the name and the code stay as empty strings.
            Case Else
        End Select
        Return Itm
' After the error is reported, control reaches End Function with no Return, so the caller gets the
' function's default value.
myerror1:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Get Item Type String From Orir Err=" & CStr(Ern) & " " & Erd & " " & WhereAt
        If MyTesting = True Then Stop : Resume

        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)

    End Function
    ''' <summary>
    ''' Returns the same Item reference it was given and copies its Type into pOutOrir.
    ''' </summary>
    Public Function GetItemRetObjFromOrItem(ByRef pOrObj As Intuit.Ipp.Data.Item, Optional ByRef pOutOrir As Intuit.Ipp.Data.ItemTypeEnum = Nothing, Optional ByRef pOutReason As String = "") As Intuit.Ipp.Data.Item
        On Error GoTo myerror1
        WhereAt = "GITTSFO starting"
        ' If pOrObj is Nothing, reading .Type raises the error here and jumps to myerror1, so the
        ' check below is never reached.
        Dim pType As Intuit.Ipp.Data.ItemTypeEnum = pOrObj.Type
        pOutOrir = pOrObj.Type
        Dim pModel As Intuit.Ipp.Data.Item = pOrObj
        If MyTesting = True Then
            If pModel Is Nothing Then Stop
        End If
        Return pModel
myerror1:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Get Item Type String From Orir Err=" & CStr(Ern) & " " & Erd & " " & WhereAt
        If MyTesting = True Then Stop : Resume

        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)

    End Function
End Class
