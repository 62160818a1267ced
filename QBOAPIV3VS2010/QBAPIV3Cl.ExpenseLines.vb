Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService

Partial Public Class QBAPIV3Cl
#Region "Transaction Lines"
#Region "Expense Line Item"
#Region "Expense Line Item based on item"

    Public Shared Function QBAPIAddExpenseLineCommon(ByRef pLine As Line, ByRef pSLine As ItemBasedExpenseLineDetail, ByRef pLineAR As List(Of Line), ByVal pItemName As String, Optional ByVal pItemId As String = Nothing, Optional ByVal pDesc As String = Nothing, Optional ByVal pUnitPrice As String = Nothing, Optional ByVal pQty As String = Nothing, Optional ByVal pAmt As String = Nothing, Optional ByVal pRatePercentNotUsed As String = Nothing, Optional ByVal pTaxCode As String = Nothing, Optional ByVal pServiceDate As String = Nothing, Optional ByVal pClass As String = Nothing, Optional ByVal pClassID As String = Nothing, Optional ByVal pMarkUpPercentBase As String = Nothing, Optional ByVal pMarkUpValue As String = Nothing, Optional ByVal pMarkUpPC As String = Nothing, Optional ByVal pMarkUpPriceLevel As String = Nothing, Optional ByVal pCust As String = "", Optional ByRef pOutInCustId As String = "", Optional ByVal pClear As Boolean = False, Optional ByVal pAddTo As Boolean = True, Optional ByRef pOutReason As String = "") As Boolean
        Dim IsOK As Boolean
        Dim Cnt, CallNdx, ErrCnt As Integer
        Dim pBillable As String = ""
        Dim AccntName, OutInAccntID, AccntFulName As String
        Dim B, ClassName, TaxCode As String
        Dim ContextIsOpen As Boolean = False
        B = ""
        AccntName = ""
        OutInAccntID = ""
        AccntFulName = ""
        ClassName = ""
        IsOK = False
DoExit:
        fnDebug("AB API Add Expense Line Common Exit " & IsOK & " " & pOutReason, 5, False, True, True, False, False)
        Return IsOK
errhandler:
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "AB API Add Expense Line Commone Err=" & Ern & " " & Erd
        If MyTesting = True Then
            L = 0
            Stop
            If L = 0 Then Resume
            If L = 1 Then Return False
            If L = 2 Then Resume Next
            Resume DoExit
        End If
    End Function

    ''' <summary>
    ''' Adds an item based expense line to <paramref name="pLineAR"/>.
    ''' Calls have to occur in the right order, so add all the lines in the right order.
    ''' </summary> 
    ''' <param name="pLineAR">The new line item is added to this list. A new list is made
    ''' if it is Nothing or <paramref name="pClear"/> is True.
    ''' </param> 
    ''' <param name="pItemName">Name of an Item Type Account Category </param>
    ''' <param name="pItemId"> Optional(Nothing/Zero length) String containing a valid QB Item Id </param>
    ''' <param name="pDesc">Description of the purchase or service</param>
    ''' <param name="pUnitPrice">Optional, Each item might have a unit price that is not the default pricing from QuickBooks</param>
    ''' <param name="pQty">Optional, assumes one if not provided, even if it is is zero length or nothing, It sets pQty to one if not provided in order to simplify calculations.</param>
    ''' <param name="pAmt">Total amount being purchased or sold.</param>
    ''' <param name="pRatePercentNotUsed">This value is not used in this function</param>
    ''' <param name="pTaxCode">Tax code Id or blank for default</param>
    ''' <param name="pServiceDate">Not used at present</param>
    ''' <param name="pClass">The class name</param>
    ''' <param name="pOutInClassID">Optional(Nothing or Zero length) . The actual QuickBooks Class Id</param>
    ''' <returns> A Boolean indicating success of the entire thing
    ''' </returns>
    Public Shared Function QBAPIAddItemBasedExpenseLine(ByRef pLineAR As List(Of Line), ByVal pItemName As String, Optional ByVal pItemId As String = Nothing, Optional ByVal pDesc As String = Nothing, Optional ByVal pUnitPrice As String = Nothing, Optional ByVal pQty As String = Nothing, Optional ByVal pAmt As String = Nothing, Optional ByVal pRatePercentNotUsed As String = Nothing, Optional ByVal pTaxCode As String = Nothing, Optional ByVal pServiceDate As String = Nothing, Optional ByVal pClass As String = Nothing, Optional ByRef pOutInClassID As String = Nothing, Optional ByVal pMarkUpPercentBase As String = Nothing, Optional ByVal pMarkUpValue As String = Nothing, Optional ByVal pMarkUpPC As String = Nothing, Optional ByVal pMarkUpPriceLevel As String = Nothing, Optional ByVal pCust As String = "", Optional ByVal pOutInCustId As String = "", Optional ByVal pClear As Boolean = False, Optional pBillable As String = "", Optional ByRef pOutReason As String = "") As Boolean
        Dim LineObj As Line
        Dim IsOK As Boolean
        Dim Cnt, CallNdx, ErrCnt As Integer
        Dim TotAmt As Decimal
        Dim AcctObj As Account = Nothing
        Dim pBillable_upper As String = ""
        Dim AccntName, OutInAccntID, AccntFulName As String
        Dim B, Qty As String
        Dim ContextIsOpen As Boolean = False
        Dim QtyDec As Decimal
        Dim UnitPriceDec As Decimal
        Dim AmtDec As Decimal
        Dim bStatus As Boolean
        Dim ItemLineDetail As ItemBasedExpenseLineDetail
        Dim ClassName, TaxCode As String
        Dim myDataService As DataService
        Dim myContext As ServiceContext
        B = ""
        AccntName = ""
        AccntFulName = ""
        ClassName = ""
        IsOK = False
        OutInAccntID = ""
        Qty = ""
        myDataService = TheDataService
        myContext = theContext
        On Error GoTo errhandler
        pOutReason = ""
        If pAmt = "" Then
            If pQty = "" Then
                pAmt = pUnitPrice
            Else
                D = Val(pQty) * Val(pUnitPrice)
                pAmt = Format(D, FormatAmt)
            End If
        End If
        LineObj = New Line
        ItemLineDetail = New ItemBasedExpenseLineDetail
        If theContext Is Nothing Then
            If QBAPIHouseKeeper(B, B, B, B, B, myContext, myDataService, False, Nothing, pOutReason) = False Then
                pOutReason = "abapi House Keeper Failed " & pOutReason
                GoTo DoExit
            End If
        End If
        Dim Item As Item
        Item = New Item
        If pClear = True OrElse pLineAR Is Nothing Then pLineAR = New List(Of Line)
        QtyDec = 0
        TotAmt = 0
        UnitPriceDec = 0
        pOutReason = "Adding Item Based Exp for item=" & pItemName

        If aIsNotNil(pItemName) = True Then
            Dim ItemObj As Item = Nothing
            Dim ItemID As String = pItemId
            Dim ItemName As String = pItemName
            Dim pListId As String = ""
            Dim IsItemQuery As Boolean = False
            Dim MaxRecords As Integer = 0
            Dim QBFilterCollAR As Collection = Nothing
            Dim ItemActive As Boolean = True
            Dim IncludeSubItems As Boolean = True
            Dim ItemSKU As Boolean = False
            Dim pMatchCriterion As ENMatchCriterion = ENMatchCriterion.NotSet
            Dim pCritical As String = ""
            Dim pCriticalValue As String = ""
            Dim CaseSens As Boolean = False
            Dim SortOrder As String = ""
            Dim pAddToQuery As Boolean = False
            Dim CountOnly As Boolean = False
            Dim ItemCount As Integer = 0
            Dim pItemTag As Integer = -33
            Dim pItemType As ItemTypeEnum = CType(-3, ItemTypeEnum)
            Dim pIncomeAcct As Item = Nothing
            Dim pBillMat As Item = Nothing
            Dim MatchItemName As Boolean = False
            Dim aColName As String = ""
            Dim aOp As String = ""
            Dim aValue As String = ""
            Dim ItemList As List(Of Item)
            ItemList = QBAPIItemQuerySub(ItemName, ItemID, pListId, IsItemQuery, pCol:=QBFilterCollAR, pMatchCriteria:=pMatchCriterion, pOutCnt:=ItemCount, pOutItemNdx:=pItemTag, pOutOrType:=pItemType, pOutObj:=ItemObj)
            If ItemList Is Nothing OrElse ItemList.Count < 1 Then
                pOutReason = "item not found " & pItemName
                GoTo DoExit
            End If
            ItemID = ItemList.Item(0).Id
            Item = ItemList.Item(0)
            ItemLineDetail.ItemRef = New ReferenceType With {.name = Item.Name, .Value = Item.Id}
        ElseIf String.IsNullOrEmpty(pItemId) = False Then
            ItemLineDetail.ItemRef = New ReferenceType With {.name = pItemName, .Value = pItemId}
        End If
        WhereAt = "item=" & pItemName & " Have item "
        If String.IsNullOrEmpty(pDesc) = False Then
            LineObj.Description = pDesc
        End If
        LineObj.DetailType = LineDetailTypeEnum.ItemBasedExpenseLineDetail
        LineObj.DetailTypeSpecified = True
        If String.IsNullOrEmpty(pQty) = False Then
            If Decimal.TryParse(pQty, QtyDec) = True Then
                ItemLineDetail.Qty = QtyDec
                ItemLineDetail.QtySpecified = True
            End If
        End If
        If String.IsNullOrEmpty(pUnitPrice) = False Then
            If Decimal.TryParse(pUnitPrice, UnitPriceDec) = True Then
                ItemLineDetail.AnyIntuitObject = UnitPriceDec
                ItemLineDetail.ItemElementName = ItemChoiceType.UnitPrice
            End If
        End If
        If String.IsNullOrEmpty(pQty) = True Then
            pQty = "1"
        End If
        If String.IsNullOrEmpty(pAmt) = True Then
            If String.IsNullOrEmpty(pUnitPrice) = True Then
                pOutReason = "No Amount, Price or Qty "
                GoTo DoExit
            End If
            TotAmt = QtyDec * UnitPriceDec
            LineObj.Amount = TotAmt
            LineObj.AmountSpecified = True
        Else
            bStatus = Decimal.TryParse(pAmt, TotAmt)
            If bStatus = True Then
                LineObj.Amount = TotAmt
                LineObj.AmountSpecified = True
            Else
                ErrCnt = 2
                pOutReason = "Invalid Amt " & pAmt
                GoTo DoExit
            End If
        End If
        pOutReason = " Do Taxes"
        If String.IsNullOrEmpty(pTaxCode) = False Then
            ItemLineDetail.TaxCodeRef = New ReferenceType With {.Value = pTaxCode}
        End If
        WhereAt = "Do Class"
        If String.IsNullOrEmpty(pClass) = False OrElse String.IsNullOrEmpty(pOutInClassID) = False Then
            Dim ClassList As List(Of [Class])
            If String.IsNullOrEmpty(pOutInClassID) = True Then
                ClassList = QBAPIClassQuerySub(pClass, Nothing, Nothing, "", Nothing, Nothing, Nothing, "")
                If ClassList Is Nothing OrElse ClassList.Count < 1 Then
                    pOutReason = "Class not found " & pClass
                    GoTo DoExit
                End If
                pOutInClassID = ClassList.Item(0).Id
            End If
            If String.IsNullOrEmpty(pOutInClassID) = False Then
                ItemLineDetail.ClassRef = New ReferenceType
                ItemLineDetail.ClassRef.Value = pOutInClassID
            End If
        End If

        If pOutInCustId <> "" OrElse pCust <> "" Then
            If pOutInCustId = "" Then
                CallNdx = GetCustomerNdx(pCust, True, False, "", True, pOutInCustId, "", Nothing, pOutReason)
                If CallNdx < 0 Then
                    pOutReason = "Customer not found in QuickBooks " & pCust
                    GoTo DoExit
                End If
            End If
            ItemLineDetail.CustomerRef = New ReferenceType With {.Value = pOutInCustId}
            If pBillable = "" Then
                pBillable = "B"
            End If
        End If
        If pBillable <> "" Then
            ' for now should set the line for expense .. but the entire transaction could be billable
            pBillable_upper = Left(pBillable, 1).ToUpper
            If pBillable_upper = "B" OrElse pBillable_upper = "Y" OrElse pBillable_upper = "Y" OrElse pBillable_upper = "1" Then
                If ItemLineDetail.CustomerRef Is Nothing = True Then
                    pOutReason = "Billable requires a customer "
                    GoTo DoExit
                End If
                ItemLineDetail.BillableStatus = BillableStatusEnum.Billable
                ItemLineDetail.BillableStatusSpecified = True
            Else
                ItemLineDetail.BillableStatus = BillableStatusEnum.NotBillable
                ItemLineDetail.BillableStatusSpecified = True
            End If
        End If
        LineObj.AnyIntuitObject = ItemLineDetail
        pLineAR.Add(LineObj)
        IsOK = True
DoExit:
        fnDebug("AB API Add Item Based Expense Line exit " & IsOK & " " & pOutReason, 5, False, True, True, False, False)
        Return IsOK
errhandler:
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "AB API Add Item Based Expense Line Err=" & Ern & " " & Erd
        If MyTesting = True Then
            L = 0
            Stop
            If L = 0 Then Resume
            If L = 1 Then Return False
            If L = 2 Then Resume Next
            Resume DoExit
        End If
    End Function


#End Region
#Region "Expense Line Item based on account replaces QBAPIExpenseLineItemAccountbasedadd"
    ''' <summary>
    ''' Insert an Expense Line Object into the <paramref name="pLineAR"/>
    ''' before adding the line item for the Invoice as a whole.  Doing adds in this manner will insure that
    ''' the lines are added in the correct order.
    ''' </summary>
    ''' <param name="pLineAR">The new line item is added to this list. A new list is made
    ''' if it is Nothing or <paramref name="pClear"/> is True.
    ''' </param>
    ''' <param name="pAmt">Amount for the line</param>
    ''' <param name="pAccountName">Name of a Quickbooks Account in the "Chart of Accounts"</param>
    ''' <param name="pOutInAccountId">Optional With Zero Length or Nothing, holds the QuickBooks 
    ''' Returned Id for the Account.</param>
    ''' <param name="pDesc">Description of the payment line.</param>
    ''' <param name="pTaxCode">Tax Code string, an Id for a QuickBooks Tax Object.</param>
    ''' <param name="pServiceDate">Not currently used.</param>
    ''' <param name="pClass">Name of a QuickBooks Class object.</param>
    ''' <param name="pOutInClassID">Optional.  With Zero Length or Nothing, contains the QuickBooks Id for the Class Object.</param>
    ''' <param name="pCust">Optional.  If not engaged neither will <paramref name="pOutInCustID"/> then no Customer is engaged.
    '''  Otherwise if only <paramref name="pCust"/> is engaged, then call a function that will resolve the string 
    ''' with Zero Length or Nothing <paramref name="pOutInCustID"/> into the name of a QuickBooks Customer object.</param>
    ''' <param name="pOutInCustID">See <paramref name="pCust"></paramref>
    ''' </param>
    ''' <param name="pAccountObj">Not used.</param>
    ''' <param name="pBillableStatus">Not used at present</param>
    ''' <param name="pClear">If True the lines collection object will be destroyed and rebuilt.
    ''' Meaning that no lines that were already accumulated will be used</param>
    ''' <param name="pBillable">String which if it starts with the letter "B", "Y" or "1", will cause related
    ''' QuickBooks Record to be marked "Billable" otherwise it will be non-billable.
    ''' Defaults to "B" when a customer is engaged.</param>
    ''' <param name="pOutReason">Any messages about failures, any ErrorCntl values are concatenated</param>
    ''' <returns>Returns True if able to insert a line object with the values provided in the proper order into the lines collection object. 
    ''' Can be added to an Invoice object before it is actually added in Quickbooks.</returns>
    ''' <remarks>
    '''  Additional facilities for insuring that billable and non-billable lines are done correctly.<br></br>
    ''' This facility can engage or disengage the bilable flag even if the item is not bilable as set in QBO
    ''' </remarks>
    Public Shared Function QBAPIAccountBasedExpenseLineAdd(ByRef pLineAR As List(Of Line), ByVal pAmt As String, Optional pAccountName As String = "", Optional ByRef pOutInAccountId As String = Nothing, Optional ByVal pDesc As String = Nothing, Optional ByVal pTaxCode As String = Nothing, Optional ByVal pServiceDate As String = Nothing, Optional ByVal pClass As String = Nothing, Optional ByRef pOutInClassID As String = Nothing, Optional ByVal pCust As String = Nothing, Optional ByRef pOutInCustID As String = Nothing, Optional ByRef pAccountObj As Account = Nothing, Optional ByVal pBillableStatus As String = "", Optional ByVal pClear As Boolean = False, Optional ByVal pBillable As String = "", Optional ByRef pOutReason As String = "") As Boolean
        Dim LineObj As Line
        Dim IsOK As Boolean
        Dim CallNdx As Integer
        Dim Billable_choice As String = ""
        Dim lAccessToken, lConsumerSecret, lAccessTokenSecret As String
        Dim bStatus As Boolean
        Dim AccountRefObjBased As AccountBasedExpenseLineDetail
        Dim lRealmId, lConsumerKey As String
        Dim TotAmt As Decimal
        Dim AcctObjEntity As Account
        Dim pBillable_upper As String = ""
        Dim ClassList As List(Of [Class])
        Dim myDataService As DataService = Nothing
        Dim myContext As ServiceContext = Nothing
        lRealmId = ""
        lAccessToken = ""
        lAccessTokenSecret = ""
        lConsumerKey = ""
        IsOK = False
        lConsumerSecret = ""

        If theContext Is Nothing Then
            If QBAPIHouseKeeper(lRealmId, lAccessToken, lAccessTokenSecret, lConsumerKey, lConsumerSecret, myContext, myDataService, False, Nothing, pOutReason) = False Then
                pOutReason = "abapi House Keeper Failed " & pOutReason
                pOutReason = "abapi House Keeper Failed " & pOutReason
                GoTo DoExit
            End If
        End If

        If pClear = True OrElse pLineAR Is Nothing Then pLineAR = New List(Of Line)
        AcctObjEntity = pAccountObj
        Dim iQty As Decimal = 0
        TotAmt = 0
        Dim iUnitPrice As Decimal = 0
        pOutReason = "Adding Account Based Exp for Account=" & pAccountName
        ' Make a new line item
        Try
            LineObj = New Line
            AccountRefObjBased = New AccountBasedExpenseLineDetail

            If aIsNotNil(pAccountName) = True OrElse aIsNotNil(pOutInAccountId) = True Then
                If pOutInAccountId = "" Then
                    CallNdx = GetAccountNdx(pAccountName, False, "", True, "", CType(-3, AccountTypeEnum), False, CType(0, AccountTypeEnum), True, "", "", Nothing, "true", pOutReason)
                    If CallNdx > -1 Then
                        pOutInAccountId = AccountIDAR(CallNdx)
                    Else
                        pOutReason = "Account not found " & pAccountName
                        Return IsOK
                    End If
                End If
                AccountRefObjBased.AccountRef = New ReferenceType With {.Value = pOutInAccountId}

            ElseIf String.IsNullOrEmpty(pOutInAccountId) = False Then
                AccountRefObjBased.AccountRef = New ReferenceType With {.name = pAccountName, .Value = pOutInAccountId}
            End If
            pOutReason = " Account=" & pAccountName & " Have Account "
            If String.IsNullOrEmpty(pDesc) = False Then
                LineObj.Description = pDesc
            End If
            LineObj.DetailType = LineDetailTypeEnum.AccountBasedExpenseLineDetail
            LineObj.DetailTypeSpecified = True

            If String.IsNullOrEmpty(pAmt) = True Then
                pOutReason = "Amount Missing"
                GoTo DoExit
            Else
                bStatus = Decimal.TryParse(pAmt, TotAmt)
                If bStatus = True Then
                    LineObj.Amount = TotAmt
                    LineObj.AmountSpecified = True
                Else
                    pOutReason = "Invalid Amt " & pAmt
                    GoTo DoExit
                End If
            End If
            pOutReason = " Do Taxes"
            If String.IsNullOrEmpty(pTaxCode) = False Then
                AccountRefObjBased.TaxCodeRef = New ReferenceType With {.Value = pTaxCode}
            End If

            WhereAt = "Do Class"
            If String.IsNullOrEmpty(pClass) = False OrElse String.IsNullOrEmpty(pOutInClassID) = False Then
                If String.IsNullOrEmpty(pOutInClassID) = True Then
                    ClassList = QBAPIClassQuerySub(pClass, Nothing, Nothing, "", Nothing, Nothing, Nothing, "")
                    If ClassList Is Nothing OrElse ClassList.Count < 1 Then
                        pOutReason = "Class not found " & pClass
                        GoTo DoExit
                    End If
                    pOutInClassID = ClassList.Item(0).Id
                End If
                If String.IsNullOrEmpty(pOutInClassID) = False Then
                    AccountRefObjBased.ClassRef = New ReferenceType
                    AccountRefObjBased.ClassRef.Value = pOutInClassID
                End If
            End If

            WhereAt = "Do Cust"
            If String.IsNullOrEmpty(pCust) = False OrElse String.IsNullOrEmpty(pOutInCustID) = False Then
                If String.IsNullOrEmpty(pOutInCustID) = True Then
                    CallNdx = GetCustomerNdx(pCust, True, False, "", True, pOutInCustID, pBillable_upper, CustomerRet, pOutReason)

                    If CallNdx < 0 Then
                        pOutReason = " Cust not found " & pCust
                        GoTo DoExit
                    End If
                    pOutInCustID = pOutInCustID
                End If
                If String.IsNullOrEmpty(pOutInCustID) = False Then
                    AccountRefObjBased.CustomerRef = New ReferenceType() With {.Value = pOutInCustID}
                End If
                If String.IsNullOrEmpty(pBillable) = True Then
                    pBillable = "B"
                End If
            End If
            If String.IsNullOrEmpty(pBillable) = False Then
                Billable_choice = Left(pBillable, 1).ToUpper
                If Billable_choice = "B" OrElse Billable_choice = "Y" OrElse Billable_choice = "Y" OrElse Billable_choice = "1" Then
                    If AccountRefObjBased.CustomerRef Is Nothing Then
                        pOutReason = "Billable requires a customer "
                        GoTo DoExit
                    End If
                    AccountRefObjBased.BillableStatus = BillableStatusEnum.Billable
                Else
                    AccountRefObjBased.BillableStatus = BillableStatusEnum.NotBillable
                End If
                AccountRefObjBased.BillableStatusSpecified = True
            End If
            LineObj.AnyIntuitObject = AccountRefObjBased
            pLineAR.Add(LineObj)
            IsOK = True
        Catch ex As Exception
            pOutReason = " Failed to create Account Expense line " & ex.Message
            pOutReason = " Failed to create Account Expense line " & ex.Message
            Return IsOK
        End Try
DoExit:
        fnDebug("AB API Add Account Based Expense Line Exit " & IsOK & " " & pOutReason, 5, False, True, True, False, False)
        Return IsOK
    End Function

#End Region
#End Region
#End Region

End Class
