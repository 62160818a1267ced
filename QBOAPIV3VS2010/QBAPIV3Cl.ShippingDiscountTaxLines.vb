' Builds QuickBooks Online transaction parts through the Intuit SDK: shipping sales lines,
' discount lines by amount or percent, and transaction tax detail. A credit memo routine assembles
' such parts into one document and submits it. Each line builder returns a Line, or Nothing on
' failure, and reports its outcome through the ByRef pOutReason and fnDebug; callers collect the
' Lines in a list and assign it to the transaction's Line array before the DataService Add. Tax
' code and account names are resolved to ids through the shared TaxCodeIDAR and AccountIDAR
' arrays. The service context comes from theContext when it is set, otherwise from
' QBAPIHouseKeeper.
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.QueryFilter

Partial Public Class QBAPIV3Cl


    ''' <summary>
    ''' Creates a credit memo from fixed sample values in four steps: a header through
    ''' QBAPICreditMemoAddSub, one sales line per entry in theItems, an optional discount line, then
    ''' a single DataService Add. Returns True when Add yields an object or when the header step
    ''' already reported creation; pOutReason carries the outcome text.
    ''' </summary>
    Private Function DoAddCreditMemo(Optional ByRef pOutReason As String = "") As Boolean
        Dim Realm As String = ""
        Dim lAccessToken As String = ""
        Dim lAccessTokenSecret As String = ""
        Dim lConsumerKey As String = ""
        Dim lConsumerSecret As String = ""
        Dim theServiceContext As ServiceContext = Nothing
        Dim CommonServiceTest As DataService = Nothing
        Dim addedCredit As Boolean = False
        Dim QBSItemName As String = "2"

        ' Without a shared context, QBAPIHouseKeeper builds the context and data service;
        ' otherwise a new DataService wraps the existing context.
        If theContext Is Nothing Then
            If QBAPIHouseKeeper(Realm, lAccessToken, lAccessTokenSecret, lConsumerKey, lConsumerSecret, theServiceContext, CommonServiceTest, False, Nothing, pOutReason) = False Then
                Return False
            End If
        Else
            theServiceContext = theContext
            CommonServiceTest = New DataService(theServiceContext)
        End If

        Dim theNewCreditMemo As CreditMemo = New CreditMemo()
        Dim tempQueryService As QueryService(Of Intuit.Ipp.Data.Item) = New QueryService(Of Intuit.Ipp.Data.Item)(theServiceContext)
        Dim tempItem As Intuit.Ipp.Data.Item
        Dim theCustomerName As String = "Jake Testor"
        Dim theTxnDate As String = "12/22/2013"
        Dim thePONumber As String = "12345"
        Dim theItems() As String = {"Test"}
        Dim theItemPrices() As String = {"40", "20", "30"}
        Dim theItemQtys() As String = {"4", "3", "2"}
        Dim theAmounts() As String = {"160", "60", "50"}
        Dim theTaxCodeOfItems() As String = {"TAX", "", "TAX"}
        Dim theTaxCode As String = "Tax6"
        Dim TheItem As String = theItems(0)
        Dim theClass As String = Nothing
        Dim theNameOrClassForUpdate As String = "newClass"
        Dim thePrice As String = theItemPrices(0)
        Dim theQty As String = theItemQtys(0)
        Dim theAmount As String = theAmounts(0)
        Dim theShipping As String = "0"
        Dim theNewSalesLinesAR As New List(Of Line)
        Dim theNewSalesLine As Line
        Dim theDesc As String = "myDesc"
        Dim theQBItemNDX As Integer

        pOutReason = ""
        QBSItemName = "2"

        Dim aTest1 As Boolean = False
        ' With aTest1 False this lookup is skipped. When it runs, single quotes in the item name
        ' are escaped with a backslash before going into the query text.
        If aTest1 Then
            QBSItemName = "Select * From Item StartPosition 1 MaxResults 1"
            QBSItemName = "Select * From Item WHERE Name = '" & TheItem.Replace("'", "\'") & "' MaxResults 1"
            tempItem = tempQueryService.ExecuteIdsQuery(QBSItemName).FirstOrDefault
        End If

        ' 1 Add minimal credit memo 

        If Not QBAPICreditMemoAddSub(theNewCreditMemo, QBSItemName, theCustomerName, theTxnDate, thePONumber, aTest1, Nothing, Nothing, Nothing, Nothing,
                                     theNameOrClassForUpdate, theClass, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, Nothing, True, "Loc1", "", "Net 30", Nothing,
                                     theTaxCode, Nothing, 0D, True, Nothing, Nothing, Nothing, False, "") Then
            Return addedCredit
        End If

        ' If the status text already reports the memo as created, the method returns True without
        ' building lines or calling Add.
        If lblMsgText.ToUpper.Contains("CREATED OK") Then Return True

        ' Add each item as a new line in the credit memo

        For theQBItemNDX = 0 To theItems.Length - 1

            tempItem = Nothing

            If Not QBAPIAddSalesLine(tempItem, theNewSalesLinesAR, theItems(theQBItemNDX), "", theDesc, theItemPrices(theQBItemNDX), theItemQtys(theQBItemNDX), Nothing, Nothing, theTaxCodeOfItems(theQBItemNDX), "", "", "12/25/2013", "Test", Nothing, Nothing, Nothing, Nothing, Nothing, False, "") Then
                Return addedCredit
            End If
        Next

        Dim theAmtDone As Decimal = 0

        ' A nonzero theShipping becomes a discount line against Discounts Given. With "0",
        ' TryParse yields 0 and no line is added. A failed discount only records a reason, and the
        ' memo is still submitted.
        If Not String.IsNullOrEmpty(theShipping) AndAlso Decimal.TryParse(theShipping, theAmtDone) AndAlso theAmtDone <> 0 Then
            Dim aDisc As String = theShipping
            Dim anAccnt As String = "Discounts Given"
            theNewSalesLine = QBAPIDiscountLineAddSub(aDisc, Nothing, Nothing, Nothing, anAccnt, "", "")
            If theNewSalesLine Is Nothing Then
                pOutReason = " failed doing discount "
            Else
                theNewSalesLinesAR.Add(theNewSalesLine)
            End If
        End If

        Try
            ' The collected lines must be on the memo before Add, since the service receives only
            ' this object.
            theNewCreditMemo.Line = theNewSalesLinesAR.ToArray

            ' Submit the credit memo
            Dim realNewCredit As CreditMemo = CommonServiceTest.Add(theNewCreditMemo)
            addedCredit = Not (realNewCredit Is Nothing)
            If addedCredit Then
                pOutReason = "CreditMemo Created ok "
            Else
                pOutReason = "CreditMemo failed to be created "
            End If
            DoAddCreditMemo = addedCredit

        Catch ex As Exception
            pOutReason = "Do Add Credit Memo Err=" + ex.Message + " " & pOutReason
            ' SDK failures arrive wrapped, so the first inner IdsException detail is appended to
            ' give the reason the service's own text.
            Dim idsEx As IdsException = TryCast(ex.InnerException, IdsException)
            If idsEx IsNot Nothing AndAlso idsEx.InnerExceptions IsNot Nothing AndAlso idsEx.InnerExceptions.Count > 0 Then
                pOutReason += vbCrLf & idsEx.Message & vbCrLf & idsEx.InnerExceptions(0).Detail
            End If
            DoAddCreditMemo = addedCredit
        End Try
    End Function

    ''' <summary>
    ''' Builds a sales-item line for a shipping charge that references the item id in pItemId. The
    ''' amount is made positive, and tax codes are attached only outside the US. An unknown tax code
    ''' name returns Nothing with the reason set.
    ''' </summary>
    Public Shared Function QBAPIShippingLineAddSub(ByVal pAmt As Decimal,
                                               Optional ByVal pTaxCodeId As String = "",
                                               Optional ByVal pTaxCode As String = "",
                                               Optional ByVal pClassId As String = "",
                                               Optional ByVal pShippingId As String = Nothing,
                                               Optional ByVal pItem As String = "SHIPPING_ITEM_ID",
                                               Optional ByRef pItemId As String = "SHIPPING_ITEM_ID",
                                               Optional ByRef pOutReason As String = "") As Intuit.Ipp.Data.Line

        ' Add the TaxCode Ref or the Tax Rate Ref
        Dim TaxCodeQty As Integer = 0

        Dim MsgInfo As String = ""
        ' Add SALESTAXCODEREF.
        Dim QBShipLine As Intuit.Ipp.Data.Line = New Line

        Dim theNewSalesLine As Line = Nothing
        Dim thePrice As Decimal = 0
        ' pAmt is a Decimal, so this string is always its text form (12.5 gives "12.5") and the
        ' block below runs.
        Dim tempPrice As String = pAmt
        Dim theSShipLineDetail As SalesItemLineDetail
        Dim returnID As ReferenceType

        ' 1st add the line items 

        Try

            If Not String.IsNullOrEmpty(tempPrice) Then
                theSShipLineDetail = New SalesItemLineDetail()

                ' Add Item Id

                returnID = New ReferenceType
                returnID.Value = pItemId
                theSShipLineDetail.ItemRef = returnID

                If Decimal.TryParse(tempPrice, thePrice) Then

                    ' Negative amounts are flipped, so -15.00 becomes 15.00 and the line amount is
                    ' never negative.
                    thePrice = Math.Abs(thePrice)


                    If Not String.IsNullOrEmpty(pClassId) Then
                        ' the Line Must have a class i dont think you can assign the master
                        returnID = New ReferenceType
                        returnID.Value = pClassId
                        theSShipLineDetail.ClassRef = returnID
                    End If

                    If pTaxCode <> "" OrElse pTaxCodeId <> "" Then

                        ' Tax codes go on the line only when QBCountry is not "US". A name given
                        ' without an id is looked up, and the returned index selects the id from
                        ' TaxCodeIDAR.
                        If QBCountry <> "US" Then

                            If pTaxCodeId = "" Then

                                TaxCodeQty = GetTaxCodeNdx(pTaxCode, False, "", "")
                                If TaxCodeQty < 0 Then
                                    pOutReason = "Tax Code not found " & pTaxCode
                                    ' Jumping to L0 skips the line assembly, so theNewSalesLine
                                    ' stays Nothing and the caller gets Nothing with the reason
                                    ' set.
                                    GoTo L0
                                Else
                                    pTaxCodeId = TaxCodeIDAR(TaxCodeQty)
                                End If

                            End If
                            If Not String.IsNullOrEmpty(pTaxCodeId) Then
                                returnID = New ReferenceType
                                returnID.Value = pTaxCodeId
                                theSShipLineDetail.TaxCodeRef = returnID
                            End If

                        End If


                    End If

                End If
                ' The Specified flags are what make Amount and DetailType part of the serialized
                ' request; DetailType must match the SalesItemLineDetail placed in
                ' AnyIntuitObject.
                QBShipLine.AnyIntuitObject = theSShipLineDetail
                QBShipLine.Amount = thePrice
                QBShipLine.AmountSpecified = True
                QBShipLine.DetailType = LineDetailTypeEnum.SalesItemLineDetail
                QBShipLine.DetailTypeSpecified = True
                theNewSalesLine = QBShipLine
L0:
                Dim bugstr As String = "AB API Shipping Line Add Sub Exit TaxCode=" & pTaxCode & " taxId=" & pTaxCodeId & " " & pOutReason
                fnDebug(bugstr, 5, False, True, True, False, False)
                Return theNewSalesLine
            End If
        Catch ex As Exception
            pOutReason = "AB API Shipping Line Add Sub Err=" & ex.Message & vbCrLf
            If MyTesting Then System.Diagnostics.Debugger.Break()
            Dim idsEx As IdsException = TryCast(ex.InnerException, IdsException)
            If idsEx IsNot Nothing AndAlso idsEx.InnerExceptions IsNot Nothing AndAlso idsEx.InnerExceptions.Count > 0 Then
                pOutReason += vbCrLf & idsEx.Message & vbCrLf & idsEx.InnerExceptions(0).Detail
            End If
            ' A line built before the exception is still returned; otherwise Nothing.
            Return theNewSalesLine
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Builds a discount line from pDiscountAmt, which is either a fixed amount or a percentage
    ''' ending in "%". When no id is supplied, the name in pDiscountAccnt is resolved to an account
    ''' id, which is handed back through pOutInDiscountAccntId so repeated calls can skip the
    ''' lookup. An empty pDiscountAmt returns Nothing.
    ''' </summary>
    Public Shared Function QBAPIDiscountLineAddSub(ByVal pDiscountAmt As String,
                                               Optional ByVal pTaxCodeId As String = Nothing,
                                               Optional ByVal pClassId As String = Nothing,
                                               Optional ByVal pDiscountId As String = Nothing,
                                               Optional ByVal pDiscountAccnt As String = "Discounts Given",
                                               Optional ByRef pOutInDiscountAccntId As String = "",
                                               Optional ByRef pOutReason As String = "") As Intuit.Ipp.Data.Line

        Dim AcctQty As Integer = 0
        Dim theNewSalesLine As Line = Nothing
        Dim anObjString As String = ""

        ' This starting text stays in pOutReason unless the account lookup or an exception
        ' replaces it.
        pOutReason = "Transaction Doing Discount "

        ' 1st add the line items
        Dim theNewLine As New Line
        Dim theAmount As Decimal = 0
        Dim tempAmount As String = pDiscountAmt
        Dim theDiscountLineDetail As New DiscountLineDetail
        Dim returnID As Intuit.Ipp.Data.ReferenceType

        Try


            If String.IsNullOrEmpty(tempAmount) = False Then
                ' Percent form: "10%" is stripped to "10", giving DiscountPercent 10 with
                ' PercentBased set. The same 10 also lands in Line.Amount below, and the percent
                ' value is not made positive.
                If tempAmount.EndsWith("%") Then

                    ' either a % is intended or is intuited
                    tempAmount = tempAmount.Substring(0, tempAmount.Length - 1)
                    If Decimal.TryParse(tempAmount, theAmount) Then

                        theDiscountLineDetail.DiscountPercent = theAmount
                        theDiscountLineDetail.DiscountPercentSpecified = True
                        theDiscountLineDetail.PercentBased = True
                        If String.IsNullOrEmpty(pClassId) = False Then
                            returnID = New Intuit.Ipp.Data.ReferenceType
                            returnID.Value = pClassId
                            theDiscountLineDetail.ClassRef = returnID
                        End If
                        If String.IsNullOrEmpty(pTaxCodeId) = False Then
                            returnID = New ReferenceType
                            returnID.Value = pTaxCodeId
                            theDiscountLineDetail.TaxCodeRef = returnID
                        End If
                        If String.IsNullOrEmpty(pDiscountId) = False Then
                            returnID = New ReferenceType
                            returnID.Value = pDiscountId
                            theDiscountLineDetail.DiscountRef = returnID
                        End If
                    End If
                Else
                    ' Fixed form: "-25" parses to -25 and becomes 25. Text that does not parse
                    ' leaves theAmount at 0 and attaches no class, tax or discount refs, yet a
                    ' zero-amount line is still returned.
                    If Decimal.TryParse(tempAmount, theAmount) Then
                        theAmount = Math.Abs(theAmount)


                        If String.IsNullOrEmpty(pClassId) = False Then
                            ' the Line Must have a class i dont think you can assign the master
                            returnID = New ReferenceType
                            returnID.Value = pClassId
                            theDiscountLineDetail.ClassRef = returnID
                        End If

                        If String.IsNullOrEmpty(pTaxCodeId) = False Then
                            returnID = New ReferenceType
                            returnID.Value = pTaxCodeId
                            theDiscountLineDetail.TaxCodeRef = returnID
                        End If

                        If String.IsNullOrEmpty(pDiscountId) = False Then
                            returnID = New ReferenceType
                            returnID.Value = pDiscountId
                            theDiscountLineDetail.DiscountRef = returnID
                        End If

                    End If
                End If

                ' Add the Account Name or Ref
                If pDiscountAccnt <> "" OrElse pOutInDiscountAccntId <> "" Then
                    If pOutInDiscountAccntId = "" Then
                        ' The index from GetAccountNdx selects the id from AccountIDAR. A negative
                        ' result leaves the id empty, so no DiscountAccountRef is set.
                        AcctQty = GetAccountNdx(pDiscountAccnt, False, "", True, "", CType(-3, AccountTypeEnum), False, AccountTypeEnum.Bank, True, "", "", Nothing, "true", pOutReason)
                        If AcctQty > -1 Then
                            pOutInDiscountAccntId = AccountIDAR(AcctQty)
                        Else
                            pOutReason = "Discounts Account not found " & pDiscountAccnt
                        End If
                    End If

                    If pOutInDiscountAccntId <> "" Then
                        returnID = New Intuit.Ipp.Data.ReferenceType
                        returnID.Value = pOutInDiscountAccntId
                        theDiscountLineDetail.DiscountAccountRef = returnID
                    End If

                End If

                theNewLine.AnyIntuitObject = theDiscountLineDetail

                theNewLine.Amount = theAmount
                theNewLine.AmountSpecified = True
                theNewLine.DetailType = LineDetailTypeEnum.DiscountLineDetail
                theNewLine.DetailTypeSpecified = True
                theNewSalesLine = theNewLine

            End If

            ' Summarizes the amount and discount account for the debug log, together with the
            ' current reason.
            anObjString = "Nothing "
            If theNewSalesLine IsNot Nothing Then
                anObjString = " Disc Amt=" & theAmount & ""
            End If

            If theDiscountLineDetail IsNot Nothing Then
                If theDiscountLineDetail.DiscountAccountRef IsNot Nothing Then
                    anObjString += " DiscAccntId=" & theDiscountLineDetail.DiscountAccountRef.Value
                Else
                    anObjString += " Disc Accnt is nothing "
                End If
            Else
                anObjString += " Disc Line Detail is nothing "
            End If

            Dim bugStr As String = "AB API Discount Line Add Sub Exit " & anObjString & " " & pOutReason
            fnDebug(bugStr, 5, False, True, True, False, False)
            Return theNewSalesLine
        Catch ex As Exception
            Dim bugStr As String = "AB API Discount Line Add Sub Err=" & ex.Message
            Dim idsEx As IdsException = TryCast(ex.InnerException, IdsException)
            If idsEx IsNot Nothing AndAlso idsEx.InnerExceptions IsNot Nothing AndAlso idsEx.InnerExceptions.Count > 0 Then
                bugStr += vbCrLf & idsEx.Message & vbCrLf & idsEx.InnerExceptions(0).Detail
            End If
            pOutReason = bugStr
            fnDebug(bugStr, 5, False, True, True, False, False)

            ' Any line assembled before the exception is returned, with pOutReason holding the
            ' error and any IdsException detail.
            Return theNewSalesLine
        End Try
    End Function

    ''' <summary>
    ''' Produces the transaction tax detail, choosing the US or non-US builder by QBCountry, where a
    ''' blank country counts as US. Errors are trapped by the L1 handler and reported, and the
    ''' method then returns whatever TaxLine holds, possibly Nothing.
    ''' </summary>
    Public Shared Function QBAPITaxLineAdd(ByVal pTaxCode As String,
                                               ByVal pTaxCodeID As String,
                                               Optional pTaxIncludedStr As String = "",
                                               Optional ByVal pAmtStr As String = "",
                                               Optional pTaxLetQBODo As Boolean = False,
                                               Optional ByRef pOutReason As String = "") As Intuit.Ipp.Data.TxnTaxDetail

        ' Add SALESTAXCODEREF.
        Dim tmpMsg As String = ""
        Dim TaxLine As Intuit.Ipp.Data.TxnTaxDetail = Nothing
        ' Add the TaxCode Ref 
        Dim TaxCodeId As String = pTaxCodeID
        Dim theRealmId As String = ""
        Dim lAccessToken As String = ""
        Dim lAccessTokenSecret As String = ""
        Dim lConsumerKey As String = ""
        Dim lConsumerSecret As String = ""
        Dim theServiceContext As ServiceContext = Nothing
        Dim theDataService As DataService = Nothing

        On Error GoTo L1
        pOutReason = ""

        fnDebug("AB API Tax Line Add Entered TaxCode" & pTaxCode & " TaxCodeId=" & pTaxCodeID & " Amt=" & pAmtStr & " Incl=" & pTaxIncludedStr & " LetQBODo=" & pTaxLetQBODo & " " & QBCountry, 5, False, True, True, False, False)

        ' When no shared context exists, QBAPIHouseKeeper must succeed first; if it fails, Nothing
        ' is returned with its reason.
        If theContext Is Nothing Then

            If QBAPIHouseKeeper(theRealmId, lAccessToken, lAccessTokenSecret, lConsumerKey, lConsumerSecret, theServiceContext, theDataService, False, Nothing, pOutReason) = False Then
                Return Nothing
            End If
        End If

        If QBCountry = "US" OrElse QBCountry = "" Then


            TaxLine = QBAPITaxLineAddUS(pTaxCode, pTaxCodeID, pTaxIncludedStr, pAmtStr, pTaxLetQBODo, Nothing, True, "", False, pOutReason)
        Else
            TaxLine = QBAPITaxLineAddNonUS(pTaxCode, pTaxCodeID, pTaxIncludedStr, pAmtStr, pOutReason)
        End If

L0:     tmpMsg = ""
        fnDebug("AB API Tax Line Add Exit " & tmpMsg & " " & pOutReason, 5, False, True, True, False, False)

        Return TaxLine
L1:     Ern = Err.Number : Erd = Err.Description : Msg = "AB API Tax Line Add Err=" & Ern & " " & Erd

        If MyTesting Then
            ' In testing mode an error equal to qbErrNotInVer is skipped with Resume Next.
            ' Otherwise L picks the path after Stop: 0 retries the statement, 1 returns and 2
            ' continues.
            If Ern = qbErrNotInVer Then Resume Next
            L = 0
            Stop
            If L = 0 Then Resume
            If L = 1 Then Return TaxLine
            If L = 2 Then Resume Next
        End If

        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        ' Resume L0 clears the error and rejoins the normal exit, so the exit log line is written
        ' and TaxLine is returned.
        Resume L0
    End Function
End Class
