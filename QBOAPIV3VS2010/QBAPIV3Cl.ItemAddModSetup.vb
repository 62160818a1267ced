' Fills an Intuit Ipp Item object in place from loosely typed string inputs, so that a caller can
' then send it to the data service. QBAPIItemAddModCommonSetupSub works through a fixed sequence:
' name, active flag, type, expense account, SKU, income and asset accounts, vendor, cost and
' price, descriptions, parent, quantity and tracking, reorder point, taxable flag, sales and
' purchase tax codes, and the tax-included flag. Names are turned into ids with the account,
' vendor, item and tax code query helpers, and the tax steps read the shared QBCountry setting.
' The first failed check jumps to Leave with a reason in pOutReason, so the item may be left
' partly filled and the result stays False.
Imports System.Collections.Generic
Imports System.Web
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Util
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.DataService
Imports System.Math
Imports System.XML
Imports DevDefined.OAuth.Framework.OAuthBase
Imports DevDefined.OAuth.Framework
Imports DevDefined.OAuth.Consumer
Imports Intuit.Ipp.LinqExtender

Partial Public Class QBAPIV3Cl
    Private Shared s As Integer

#Region "QBAPIItemAddModCommonSetupSub"
    ''' <summary>
    ''' Returns True only when every step gets past its check; the function's Boolean result starts
    ''' as False, so every GoTo Leave before the final assignment returns False. It saves nothing
    ''' itself, and the caller sends the filled pItem to the service (QBAPIItemModSub does this with
    ''' Update). The Optional ByRef parameters, such as the account names and ids, can be rewritten
    ''' here with the values found by the lookups.
    ''' </summary>
    Public Shared Function QBAPIItemAddModCommonSetupSub(ByRef pItem As Intuit.Ipp.Data.Item _
    , ByVal pName As String _
    , ByVal pType As ItemTypeEnum _
    , Optional pAccntIncome As String = Nothing _
    , Optional pAccntIncomeId As String = Nothing _
    , Optional pAccntCogsExp As String = Nothing _
    , Optional pAccntCogsExpId As String = Nothing _
    , Optional pAccntAsset As String = Nothing _
    , Optional pAccntAssetId As String = Nothing _
    , Optional pDesc As String = Nothing _
    , Optional pDescPurchase As String = Nothing _
    , Optional pPrice As String = Nothing _
    , Optional pCost As String = Nothing _
    , Optional pTaxCode As String = Nothing _
    , Optional pTaxIncludedStr As String = "" _
    , Optional pTaxCodeId As String = Nothing _
    , Optional pTaxCodePurchase As String = Nothing _
    , Optional pTaxCodePurchaseId As String = Nothing _
    , Optional pTaxable As String = Nothing _
    , Optional pVendor As String = Nothing _
    , Optional pVendorId As String = Nothing _
    , Optional pMPN As String = Nothing _
    , Optional pActive As String = Nothing _
    , Optional pParent As String = Nothing _
    , Optional pParentId As String = Nothing _
    , Optional pQty As String = Nothing _
    , Optional pReOrderPoint As String = Nothing _
    , Optional ByVal pDOModIfExists As Boolean = False _
    , Optional ByVal pAddToARandCol As Boolean = True _
    , Optional pTrackQtyOnHandStr As String = "" _
    , Optional pInvStartDate As Date = #12:00:00 AM# _
    , Optional ByVal pSKU As String = "" _
    , Optional ByRef pOutReason As String = "" _
        ) As Boolean
        ' Set only in the quantity step, when a quantity parses and the tracking string allows it;
        ' it is combined with the Inventory type check further down.
        Dim TrackQtyOnHand As Boolean

        ' Reused as the parse target for cost, price, quantity and reorder point, in that order,
        ' so each value is copied onto the item right after its own TryParse.
        Dim vQuantity As Decimal
        Dim Active As Boolean
        Dim vBypassInQty As Boolean = False
        Dim vActive As String = Nothing
        ' Any runtime error, such as indexing an empty lookup result, goes to ErrorHandler, which
        ' records the error in pOutReason and resumes at Leave, so the call returns False.
        On Error GoTo ErrorHandler
        Dim vaAssets As List(Of Intuit.Ipp.Data.Account)
        Dim vaIncome As List(Of Intuit.Ipp.Data.Account)
        Dim vaCOGS As List(Of Intuit.Ipp.Data.Account)
        Dim vParentId As String

        Dim vVendors As List(Of Intuit.Ipp.Data.Vendor)
        Dim vVendorID As String
        Dim vItems As List(Of Intuit.Ipp.Data.Item)
        Dim vTaxCodes As List(Of TaxCode)
        Dim vTaxCodePurchaseId As String
        Dim vTaxCodePurchases As List(Of TaxCode)

        '---------------------------------------------------------------
        '---------------------------------------------------------------
        '---------------------------------------------------------------
        CommonStubNew.fnDebug("ab API Item Add Mod Common Setup Sub Entry name=" & pName & " type=" & pType & " SKU=" & pSKU, 5, False, True, True, False, False)

        '---------------------------------------------------------------
        '---------------------------------------------------------------
        '---------------------------------------------------------------
        pItem.Name = pName
        ' The fully qualified name is set to the plain name even when a parent reference is set
        ' later in this method.
        pItem.FullyQualifiedName = pName


        '---------------------------------------------------------------
        'Do Active 
        '---------------------------------------------------------------
        If Not aIsNil(pActive) Then 'confusingly pActive is used to set the first 2 Items (default) as Inactive
            'its likely that any true value will do 
            'Validate Active
            vActive = pActive.ToUpper
            ' Only the first letter counts, and it is upper-cased first: "active", "Yes" and
            ' "true" give True; "Inactive", "no" and "F" give False; something like "X" stops with
            ' "Invalid Active X".
            If vActive.StartsWith("A") OrElse vActive.StartsWith("Y") OrElse vActive.StartsWith("T") Then
                pItem.Active = True
            ElseIf vActive.StartsWith("I") OrElse vActive.StartsWith("N") OrElse vActive.StartsWith("F") Then
                pItem.Active = False
            Else
                pOutReason = "Invalid Active " & pActive
                GoTo Leave
            End If
            ' Set only after a valid value, so a blank pActive leaves Active unspecified on the
            ' item.
            pItem.ActiveSpecified = True
        End If

        '---------------------------------------------------------------
        'Do Type 
        '---------------------------------------------------------------
        If pType > -1 Then
            pItem.Type = pType
            pItem.TypeSpecified = True
            If pType = ItemTypeEnum.Inventory Then
                ' In VB a Nothing string compares equal to "", so an Inventory item with no
                ' quantity gets "0" here; the quantity step below then sets QtyOnHand to 0 and
                ' turns on tracking.
                If pQty = "" Then
                    pQty = "0"
                End If
            End If
        End If

        '---------------------------------------------------------------
        'Do Account
        '---------------------------------------------------------------
        'accnt1 named
        If Not String.IsNullOrEmpty(pAccntCogsExp) OrElse Not String.IsNullOrEmpty(pAccntCogsExpId) Then
            'validate accnt 
            vaCOGS = Nothing
            ' The account is looked up by name only when no id was passed.
            If String.IsNullOrEmpty(pAccntCogsExpId) Then
                vaCOGS = QBAPIAccountQuerySub("", pAccntCogsExp, theContext, Nothing, Nothing, Nothing, Nothing, "", "", False, True, Nothing, "true", pOutReason)
                pAccntCogsExp = vaCOGS.Item(0).FullyQualifiedName
            End If
            ' The lookup must give exactly one account; no match or several matches end the setup
            ' here.
            If vaCOGS IsNot Nothing AndAlso vaCOGS.Count = 1 Then
                pAccntCogsExpId = vaCOGS.Item(0).Id
                pAccntCogsExp = vaCOGS.Item(0).FullyQualifiedName
            Else
                GoTo Leave
            End If

            If Not String.IsNullOrEmpty(pAccntCogsExpId) Then
                If pItem.Type = ItemTypeEnum.Inventory Then
                    pItem.ExpenseAccountRef = New ReferenceType With {.name = pAccntCogsExp, .Value = pAccntCogsExpId}
                Else
                    pItem.ExpenseAccountRef = New ReferenceType With {.name = pAccntCogsExp, .Value = pAccntCogsExpId}
                End If

            Else
                pOutReason = "COGs/Expense Account (" & pAccntCogsExp & ") not found for Item=" & pName & " accnt=" & pAccntCogsExp & " id=" & pAccntCogsExpId
                GoTo Leave
            End If
        End If

        '---------------------------------------------------------------
        'Sku 
        '---------------------------------------------------------------
        If True Then
            ' The SKU is cut to its first 100 characters; Left returns an empty string for an
            ' empty SKU.
            QBSetVal(pItem.Sku, Left(pSKU, 100), False, False, False, True, False, "")
        End If

        '---------------------------------------------------------------
        '---------------------------------------------------------------
        'accnt2 named
        If Not String.IsNullOrEmpty(pAccntIncome) OrElse Not String.IsNullOrEmpty(pAccntIncomeId) Then
            'validate accnt 
            vaIncome = Nothing
            ' As with the expense account, the name is queried only when no id was given.
            If String.IsNullOrEmpty(pAccntIncomeId) Then
                vaIncome = QBAPIAccountQuerySub("", pAccntIncome, theContext, Nothing, Nothing, Nothing, Nothing, "", "", False, True, Nothing, "true", "")
            End If
            ' Exactly one matching income account is required; its id and fully qualified name
            ' replace the inputs.
            If vaIncome IsNot Nothing AndAlso vaIncome.Count = 1 Then
                pAccntIncomeId = vaIncome.Item(0).Id
                pAccntIncome = vaIncome.Item(0).FullyQualifiedName
            Else
                GoTo Leave
            End If
            If Not String.IsNullOrEmpty(pAccntIncomeId) Then
                pItem.IncomeAccountRef = New ReferenceType With {.name = pAccntIncome, .Value = pAccntIncomeId}
            Else
                pOutReason = "Income Account not found for Item=" & pName & " accnt=" & pAccntIncome
                GoTo Leave
            End If
        Else
            ' Unlike the expense and asset accounts, an income account is required: if both the
            ' name and the id are blank, the setup fails here.
            pOutReason = "Income Account (" & pAccntIncome & ") Missing/invalid for Item=" & pName & " accnt=" & pAccntIncome & " id=" & pAccntIncomeId
            GoTo Leave
        End If

        'Inventory Asset
        If Not String.IsNullOrEmpty(pAccntAsset) OrElse Not String.IsNullOrEmpty(pAccntAssetId) Then
            'validate accnt 
            vaAssets = Nothing
            ' The inventory asset account is optional and is resolved by name in the same way as
            ' the other two accounts.
            If String.IsNullOrEmpty(pAccntAssetId) Then
                vaAssets = QBAPIAccountQuerySub("", pAccntAsset, theContext, Nothing, Nothing, Nothing, Nothing, "", "", False, True, Nothing, "true", pOutReason)
            End If
            ' Zero or several asset accounts with that name stop the setup.
            If vaAssets IsNot Nothing AndAlso vaAssets.Count = 1 Then
                pAccntAssetId = vaAssets.Item(0).Id
                pAccntAsset = vaAssets.Item(0).FullyQualifiedName
            Else
                GoTo Leave
            End If

            If Not String.IsNullOrEmpty(pAccntAssetId) Then
                pItem.AssetAccountRef = New ReferenceType With {.name = pAccntAsset, .Value = pAccntAssetId}
            Else
                pOutReason = "Inventory Asset Account (" & pAccntAsset & ") not found for item=" & pName & " accnt=" & pAccntAsset & " id=" & pAccntAssetId
                GoTo Leave
            End If
        End If

        '---------------------------------------------------------------
        'Do MPN 
        '---------------------------------------------------------------
        pItem.ManPartNum = pMPN

        '---------------------------------------------------------------
        'Do Vendor 
        '---------------------------------------------------------------
        'determine Vendor 
        If Not aIsNil(pVendor) OrElse Not aIsNil(pVendorId) Then
            ' The vendor is looked up by name only when no vendor id is supplied, and the first
            ' result's id becomes the preferred vendor.
            vVendorID = pVendorId
            If String.IsNullOrEmpty(vVendorID) Then
                vVendors = QBAPIVendorQuerySub(pVendor, Nothing, "", "", "", "", "")
                If vVendors IsNot Nothing AndAlso vVendors.Count > 0 Then
                    vVendorID = vVendors.Item(0).Id
                End If
                vVendorID = vVendors.Item(0).Id
                pItem.PrefVendorRef = New ReferenceType With {.Value = vVendorID}
            End If
        End If
        If Not aIsNil(pCost) Then
            ' Decimal.TryParse uses the current culture, so with a period as the decimal mark
            ' "12.50" gives 12.5, while "abc" stops with " Cost is invalid abc".
            If Not Decimal.TryParse(pCost, vQuantity) Then
                pOutReason = " Cost is invalid " & pCost
                GoTo Leave
            End If
            pItem.PurchaseCost = vQuantity
            pItem.PurchaseCostSpecified = True
        End If

        ' The price uses the same parse into vQuantity and fills UnitPrice, marking it specified.
        If Not aIsNil(pPrice) Then
            If Not Decimal.TryParse(pPrice, vQuantity) Then
                pOutReason = " price is invalid " & pPrice
                GoTo Leave
            End If
            pItem.UnitPrice = vQuantity
            pItem.UnitPriceSpecified = True
        End If

        '---------------------------------------------------------------
        'Description 
        '---------------------------------------------------------------
        QBSetVal(pItem.Description, pDesc, False, False, False, True, False, "")
        ' Both descriptions go through QBSetVal with the same flags as the SKU.
        QBSetVal(pItem.PurchaseDesc, pDescPurchase, False, False, False, True, False, "")

        '---------------------------------------------------------------
        'Parent
        '---------------------------------------------------------------
        If Not aIsNil(pParent) OrElse Not aIsNil(pParentId) Then     'ignore blank lines 
            ' The parent is matched by name with QBAPIItemQuerySub when no parent id is given; an
            ' empty result stops the setup.
            vParentId = pParentId
            If aIsNil(vParentId) Then
                vItems = QBAPIItemQuerySub(pParent, Nothing, "", False, CType(0, ItemTypeEnum), Nothing, True, True, False, CType(-4, ENMatchCriterion), "", "", False, "", False, Nothing, 0, -33, CType(-3, ItemTypeEnum), Nothing, Nothing, False, "", "", "")
                If vItems Is Nothing OrElse vItems.Count < 1 Then
                    pOutReason = "pItem's parent not found for " & pName & " parent=" & pParent
                    GoTo Leave
                End If
                ' When several items match, the first one returned is used as the parent.
                vParentId = vItems.Item(0).Id
                pItem.ParentRef = New ReferenceType With {.Value = vParentId}
            End If
        End If

        '---------------------------------------------------------------
        'Do Qty Col 
        '---------------------------------------------------------------
        If Not aIsNil(pQty) Then     'ignore blank lines 
            ' The quantity is parsed even when the item already exists, so a modification can
            ' overwrite QtyOnHand.
            If Not Decimal.TryParse(pQty, vQuantity) Then
                pOutReason = "Qty is invalid for pItem=" & pName & " qty=" & pQty
                GoTo Leave
            End If

            pItem.QtyOnHand = vQuantity  'at the moment this is extracted even when pItem already exists 
            pItem.QtyOnHandSpecified = True
            ' Tracking is on when the tracking string is empty (Nothing counts as empty) or starts
            ' with T, Y or 1; for example "Yes" and "1" turn it on, while "No" and "0" leave it
            ' off.
            If pTrackQtyOnHandStr = "" OrElse pTrackQtyOnHandStr.ToUpper.StartsWith("T") OrElse pTrackQtyOnHandStr.ToUpper.StartsWith("Y") OrElse pTrackQtyOnHandStr.ToUpper.StartsWith("1") Then
                TrackQtyOnHand = True
            End If
        End If

        '---------------------------------------------------------------
        'Do TrackQtyOnHand 
        '---------------------------------------------------------------
        'If conditions are met


        If TrackQtyOnHand OrElse pType = ItemTypeEnum.Inventory Then
            ' Inventory items are always tracked, whatever the tracking string says.
            pItem.TrackQtyOnHand = True
            pItem.TrackQtyOnHandSpecified = True
            ' The parameter's default is midnight on the first day of year 1, which is the lowest
            ' date, so an omitted date (or Nothing, as QBAPIItemModSub passes) becomes today's
            ' date.
            If pInvStartDate <= #12:00:00 AM# Then
                pInvStartDate = Today
            End If

            pItem.InvStartDate = pInvStartDate
            pItem.InvStartDateSpecified = True
        End If

        '---------------------------------------------------------------
        'Do Reorder point (applies to to first 2 Items) 
        '---------------------------------------------------------------
        If Not aIsNil(pReOrderPoint) Then     'ignore blank lines 
            ' The reorder point is parsed like the quantity; an invalid value such as "ten" stops
            ' the setup.
            If Not Decimal.TryParse(pReOrderPoint, vQuantity) Then
                pOutReason = "RecordPoint is invalid for pItem=" & pName & " RecordPoint=" & pReOrderPoint
                GoTo Leave
            End If

            pItem.ReorderPoint = vQuantity
            pItem.ReorderPointSpecified = True
            ' A reorder point also turns on tracking, but this comes after the start-date step, so
            ' no InvStartDate is set here when only the reorder point triggers tracking.
            pItem.TrackQtyOnHand = True
            pItem.TrackQtyOnHandSpecified = True
        End If

        '---------------------------------------------------------------
        'Do Taxable 
        '---------------------------------------------------------------
        If aIsNotNil(pTaxable) Then
            ' vActive is reused as the upper-cased taxable text; T or Y gives True, and N or F
            ' gives False.
            vActive = pTaxable.ToUpper
            If vActive.StartsWith("T") OrElse vActive.StartsWith("Y") Then
                pItem.Taxable = True
            ElseIf vActive.StartsWith("N") OrElse vActive.StartsWith("F") Then
                pItem.Taxable = False
            Else
                pOutReason = "Inavalid taxable " & pTaxable
            End If
            pItem.TaxableSpecified = True
        End If
        '---------------------------------------------------------------
        'Do Tax Code Sales
        '---------------------------------------------------------------
        If True Then
            If Not String.IsNullOrEmpty(pTaxCode) OrElse Not String.IsNullOrEmpty(pTaxCodeId) Then
                If String.IsNullOrEmpty(pTaxCodeId) Then
                    ' For a US company the sales tax code text is used directly as the id, with no
                    ' query.
                    If QBCountry = "US" Then
                        pTaxCodeId = pTaxCode
                    Else
                        'lookup tax code id from name
                        vTaxCodes = QBAPITaxCodeQuerySub(pTaxCode, Nothing, pOutReason)
                        ' For other countries the code is queried by name; an empty result stops
                        ' the setup, and the first match's id is used.
                        If vTaxCodes Is Nothing OrElse vTaxCodes.Count < 1 Then
                            pOutReason = "failed to query sales tax code " & pTaxCode & " for pItem " & pName
                            GoTo Leave
                        End If
                        If QBCountry = "US" Then
                            pTaxCodeId = pTaxCode
                        Else
                            pTaxCodeId = vTaxCodes.Item(0).Id
                        End If
                    End If

                    pItem.SalesTaxCodeRef = New ReferenceType With {.Value = pTaxCodeId}
                End If

            End If
        End If
        '---------------------------------------------------------------
        'Do Tax Code Purchase 
        '---------------------------------------------------------------
        If True Then
            If Not String.IsNullOrEmpty(pTaxCodePurchase) OrElse Not String.IsNullOrEmpty(pTaxCodePurchaseId) Then
                vTaxCodePurchaseId = pTaxCodePurchaseId
                If String.IsNullOrEmpty(vTaxCodePurchaseId) Then
                    'lookup tax code id from name
                    vTaxCodePurchases = QBAPITaxCodeQuerySub(pTaxCodePurchase, Nothing, "")
                    If vTaxCodePurchases Is Nothing OrElse vTaxCodePurchases.Count < 1 Then
                        pOutReason = "failed to query purchase tax code " & pTaxCodePurchase & " for pItem " & pName
                        GoTo Leave
                    End If
                    vTaxCodePurchaseId = vTaxCodePurchases.Item(0).Id
                    pItem.PurchaseTaxCodeRef = New ReferenceType With {.Value = vTaxCodePurchaseId}
                End If
            End If
        End If
        '---------------------------------------------------------------
        'Do Tax Boolean
        '---------------------------------------------------------------
        If QBCountry <> "US" AndAlso QBCountry <> "" Then
            ' Only for a known non-US country; CBool accepts "True", "False" or numeric text, so
            ' "1" gives True, while "Yes" throws and is routed to ErrorHandler.
            If Not pTaxIncludedStr = "" Then
                pItem.SalesTaxIncluded = CBool(pTaxIncludedStr)
                pItem.SalesTaxIncludedSpecified = True
            End If
        End If

        '---------------------------------------------------------------
        'Success - Save 
        '---------------------------------------------------------------

        'true processing needs to called from higher code 

        ''''''''''''''''''''''''''''''''''''''''''''''''
        QBAPIItemAddModCommonSetupSub = True

        '''''''''''''''''''''''''''''''''''''''''''''''''''''
Leave:
        '''''''''''''''''''''''''''''''''''''''''''''''''''''
        CommonStubNew.fnDebug("AB API Item Add Mod Common Sub Exit " & QBAPIItemAddModCommonSetupSub & " " & pOutReason, 5, False, True, True, False, False)
        ' Stops the success and failure paths from falling through into the error handler.
        Exit Function

ErrorHandler:
        ' The error number and description are kept in shared fields and copied into pOutReason.
        CommonStubNew.Ern = Err.Number
        CommonStubNew.Erd = Err.Description
        pOutReason = "AB API Item Add Mod Common Sub err=" & CommonStubNew.Ern & " " & CommonStubNew.Erd
        If MyTesting = True Then
            CommonStubNew.L = 0
            ' When MyTesting is on, execution pauses here; a developer sets L in the debugger: 0
            ' retries the failing line, 1 returns False, 2 skips to the next line.
            Stop
            If CommonStubNew.L = 0 Then
                Resume
            ElseIf CommonStubNew.L = 1 Then
                Return False
            ElseIf CommonStubNew.L = 2 Then
                Resume Next
            End If
        End If
        ' Otherwise control goes to Leave, which logs the reason and returns False.
        Resume Leave
    End Function
#End Region


#Region "QBAPIItemAddModCommonSetupSubOld"

    Public Shared Function QBAPIItemAddModCommonSetupSubOld(ByRef pItem As Intuit.Ipp.Data.Item _
    , ByVal pName As String _
    , ByVal pType As ItemTypeEnum _
    , Optional ByVal pAccntIncome As String = Nothing _
    , Optional ByVal pAccntIncomeId As String = Nothing _
    , Optional ByVal pAccntCogsExp As String = Nothing _
    , Optional ByVal pAccntCogsExpId As String = Nothing _
    , Optional ByVal pAccntAsset As String = Nothing _
    , Optional ByVal pAccntAssetId As String = Nothing _
    , Optional ByVal pDesc As String = Nothing _
    , Optional ByVal pDescPurchase As String = Nothing _
    , Optional ByVal pPrice As String = Nothing _
    , Optional ByVal pCost As String = Nothing _
    , Optional ByVal pTaxCode As String = Nothing _
            , Optional pTaxCodeId As String = Nothing _
    , Optional ByVal pTaxCodePurchase As String = Nothing _
            , Optional pTaxCodePurchaseId As String = Nothing _
    , Optional ByVal pTaxable As String = Nothing _
    , Optional ByVal pVendor As String = Nothing _
            , Optional pVendorId As String = Nothing _
    , Optional ByVal pMPN As String = Nothing _
    , Optional ByVal pActive As String = Nothing _
    , Optional ByVal pParent As String = Nothing _
            , Optional pParentId As String = Nothing _
    , Optional ByVal pQty As String = Nothing _
    , Optional ByVal pReOrderPoint As String = Nothing _
    , Optional ByVal pDOModIfExists As Boolean = False _
    , Optional ByVal pAddToARandCol As Boolean = True _
    , Optional ByVal pTrackQtyOnHandStr As String = "" _
    , Optional pInvStartDate As Date = #12:00:00 AM# _
    , Optional ByRef pOutReason As String = "" _
        ) As Boolean
        Dim TrackQtyOnHand As Boolean
        Dim vWrk As String = Nothing
        Dim vQuantity As Decimal
        Dim Active As Boolean
        Dim vBypassInQty As Boolean = False
        Dim vActive As String = Nothing

Leave:
        '''''''''''''''''''''''''''''''''''''''''''''''''''''
        CommonStubNew.fnDebug("AB API Item Add Mod Common Sub Exit " & QBAPIItemAddModCommonSetupSubOld & " " & pOutReason, 5, False, True, True, False, False)
        Exit Function

ErrorHandler:
        CommonStubNew.Ern = Err.Number
        CommonStubNew.Erd = Err.Description
        pOutReason = "AB API Item Add Mod Common Sub err=" & CommonStubNew.Ern & " " & CommonStubNew.Erd
        If MyTesting = True Then
            CommonStubNew.L = 0
            Stop
            If CommonStubNew.L = 0 Then
                Resume
            ElseIf CommonStubNew.L = 1 Then
                Return False
            ElseIf CommonStubNew.L = 2 Then
                Resume Next
            End If
        End If
        Resume Leave
    End Function
#End Region


End Class
