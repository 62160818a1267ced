' Builds a QuickBooks Online invoice from plain string arguments and, only in a test mode, posts
' it. Separately, it links an existing invoice to another transaction through a sparse update. The
' add routine resolves each named reference (customer, class, department, terms) to an Id: an Id
' argument is used directly, otherwise the Id is looked up by name, and a required lookup that
' finds nothing fails the call with a reason. Both routines report through a Boolean result plus a
' ByRef reason string. Both use the class-level theContext, whose Include list the add routine
' rewrites on every call, so those settings reach any other request made on that context until the
' next reset.
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.QueryFilter

Partial Public Class QBAPIV3Cl

    ''' <summary>
    ''' Fills pOutInvoice with a new invoice built from the arguments and returns True when every
    ''' lookup and date parse succeeds. Only when pDoLineTest is True is the invoice sent to the
    ''' service, with one fixed test line; otherwise it is returned unsaved and pOutId and
    ''' pOutSyncToken stay empty. Failures set pOutReason and return False. Most checks return
    ''' directly, while an invalid due or ship date and a missing test item jump to getout, so only
    ''' those exits are logged.
    ''' </summary>
    Shared Function QBAPIInvoiceAddSub(ByRef pOutInvoice As Intuit.Ipp.Data.Invoice, ByVal pCustId As String,
                                       Optional ByVal pName As String = Nothing,
                                       Optional ByVal pTxnDate As String = Nothing,
                                       Optional ByVal pDocNum As String = Nothing,
                                       Optional ByVal pDoLineTest As Boolean = False,
                                       Optional ByVal pPrivateNote As String = Nothing,
                                       Optional ByVal pCustomerMemo As String = Nothing,
                                       Optional ByVal pBillAddrAR() As String = Nothing,
                                       Optional ByVal pShipAddrAR() As String = Nothing,
                                       Optional ByVal pClass As String = Nothing,
                                       Optional ByVal pClassId As String = Nothing,
                                       Optional ByVal pDueDate As String = Nothing,
                                       Optional ByVal pShipMethod As String = Nothing,
                                       Optional ByVal pShipDate As String = Nothing,
                                       Optional ByVal pTrackingNum As String = "",
                                       Optional ByVal pPrintStatus As String = Nothing,
                                       Optional ByVal pEmailStatus As String = Nothing,
                                       Optional ByVal pAccntRec As String = Nothing,
                                       Optional ByVal pAutoDoc As Boolean = False,
                                       Optional ByVal pEmailAddr As String = Nothing,
                                       Optional ByVal pUseEmailByDefault As Boolean = True,
                                       Optional ByVal pDepartment As String = Nothing,
                                       Optional ByVal pDepartmentID As String = Nothing,
                                       Optional ByVal pTerms As String = Nothing,
                                       Optional ByVal pTermsID As String = Nothing,
                                       Optional ByVal pTaxCode As String = Nothing,
                                       Optional ByVal pTaxCodeID As String = Nothing,
                                       Optional ByVal pTaxAmt As Decimal = Nothing,
                                       Optional ByVal pTaxLetQBODo As Boolean = False,
                                       Optional ByVal pDoTax As Boolean = True,
                                       Optional ByVal pDiscountCode As String = Nothing,
                                       Optional ByVal pDiscountCodeID As String = Nothing,
                                       Optional ByVal pDiscountAmt As String = Nothing,
                                       Optional ByVal pApplyTaxAfterDiscount As Boolean = False,
                                       Optional ByVal pTemplate As String = "",
                                       Optional ByVal pTemplateListId As String = "",
                                       Optional ByRef pOutId As String = "",
                                       Optional ByRef pOutSyncToken As String = "",
                                       Optional ByVal pGlobalTaxCalculation As GlobalTaxCalculationEnum =
                                                      GlobalTaxCalculationEnum.NotApplicable,
                                       Optional ByVal pAllowDupDocNum As Boolean = False,
                                       Optional ByVal pIncludeQueryParam As List(Of String) = Nothing,
                                       Optional ByVal pCFAR() As String = Nothing,
                                       Optional ByRef pOutReason As String = "") As Boolean

        Dim lAccessToken As String
        Dim lRealmId As String
        Dim lAccessTokenSecret As String
        Dim lConsumerKey As String
        Dim lConsumerSecret As String
        Dim tmpSvcContext As ServiceContext
        Dim tmpDS As DataService
        Dim dTmp As Date
        Dim bRet As Boolean
        Dim x As Integer = 0
        Dim tItem As Intuit.Ipp.Data.Item
        Dim tmpQuery As QueryService(Of Intuit.Ipp.Data.Item)
        Dim Line As Intuit.Ipp.Data.Line
        Dim Lines As List(Of Intuit.Ipp.Data.Line)
        Dim LineCounter As Integer
        Dim salesItemLineDetail As Intuit.Ipp.Data.SalesItemLineDetail
        Dim tmpCust As Intuit.Ipp.Data.Customer
        Dim tmpCustId As String
        Dim strResult As String
        Dim TxnTaxDetail As Intuit.Ipp.Data.TxnTaxDetail

        Dim xxxx As String = ""
        bRet = False
        tmpDS = Nothing
        tmpSvcContext = Nothing
        lRealmId = ""
        lAccessToken = ""
        lAccessTokenSecret = ""
        lConsumerKey = ""
        lConsumerSecret = ""
        pOutReason = ""
        pOutId = ""
        pOutSyncToken = ""

        ' check to see if theContext Object exists
        ' if not, then build it now

        If theContext Is Nothing Then
            ' Without a shared context the housekeeper call runs first; if it reports failure, its
            ' reason is passed back and nothing else runs.
            If Not QBAPIHouseKeeper(lRealmId, lAccessToken, lAccessTokenSecret, lConsumerKey, lConsumerSecret, tmpSvcContext, tmpDS, False, Nothing,
                                    pOutReason) Then Return False
        End If
        ' From here on theContext is used directly, and a DataService is built on it only when the
        ' housekeeper did not hand one back in tmpDS.
        tmpSvcContext = theContext
        If tmpDS Is Nothing Then tmpDS = New DataService(theContext)

        Dim TaxCodeQRY As QueryService(Of TaxCode) = New QueryService(Of TaxCode)(theContext)
        Dim theTaxCode As Intuit.Ipp.Data.TaxCode = Nothing


        'build Context params
        Dim ctx As String = Nothing

        ' theContext is shared, so its Include list is cleared on every call; otherwise query
        ' parameters set by an earlier call would be sent again with this one.
        theContext.Include = Nothing
        ' Example: pAllowDupDocNum True with no list gives Include = {allowduplicatedocnum}. A
        ' caller list {a} with pAllowDupDocNum True gives a copy {a, allowduplicatedocnum}, so the
        ' caller's list is not changed. A caller list without the flag is copied as is.
        If pAllowDupDocNum = True OrElse pIncludeQueryParam IsNot Nothing Then
            If pIncludeQueryParam Is Nothing Then
                pIncludeQueryParam = New List(Of String)
                pIncludeQueryParam.Add("allowduplicatedocnum")
                theContext.Include = pIncludeQueryParam
            Else
                theContext.Include = New List(Of String)(pIncludeQueryParam)
                If pAllowDupDocNum AndAlso Not theContext.Include.Contains("allowduplicatedocnum") Then theContext.Include.Add("allowduplicatedocnum")
            End If
        End If

        ''Check required param
        If (String.IsNullOrEmpty(pCustId) AndAlso String.IsNullOrEmpty(pName)) Then
            pOutReason = "Invoice Customer is missing "
            Return bRet
        End If

        'Get Customer ReferenceType
        tmpCustId = pCustId

        'get customer with name
        tmpCust = Nothing
        If String.IsNullOrEmpty(tmpCustId) Then    'do the customer
            Dim tmpCusts As List(Of Intuit.Ipp.Data.Customer)
            ' The name lookup takes the first customer returned, so when several share a name, the
            ' query's order decides which one is used.
            tmpCusts = QBAPICustomerQuerySub(pName, Nothing, Nothing, "", "", "")
            If tmpCusts Is Nothing OrElse tmpCusts.Count = 0 Then
                pOutReason = "Invoice Customer not found " & pName
                Return bRet
            End If
            tmpCust = tmpCusts(0)
            tmpCustId = tmpCust.Id
        End If

        pOutInvoice = New Intuit.Ipp.Data.Invoice

        pOutInvoice.CustomerRef = New ReferenceType
        ' The reference name is pName exactly as passed, so it is Nothing when only an Id was
        ' given.
        pOutInvoice.CustomerRef.name = pName
        pOutInvoice.CustomerRef.Value = tmpCustId

        If pDocNum IsNot Nothing Then pOutInvoice.DocNumber = pDocNum

        ' Date strings are parsed with the current culture. An unparsable transaction date returns
        ' at once without reaching the exit log.
        If aIsNotNil(pTxnDate) Then 'Is the TxnDate String valid?
            If Date.TryParse(pTxnDate, dTmp) Then
                pOutInvoice.TxnDate = CDate(dTmp)
                pOutInvoice.TxnDateSpecified = True
            Else
                pOutReason = "Invalid TxnDate " & pTxnDate
                pOutReason = "Invalid date " & pTxnDate
                Return bRet
            End If
        End If

        ' A Nothing due date compares equal to an empty string in Visual Basic, so an omitted due
        ' date skips this block.
        If pDueDate <> "" Then ' Is the due date String valid?
            If Date.TryParse(pDueDate, dTmp) Then
                pOutInvoice.DueDate = CDate(dTmp)
                pOutInvoice.DueDateSpecified = True
            Else
                pOutReason = "Invalid Due date " & pDueDate
                ' The due-date error is also appended to the shared message text before jumping to
                ' the logged exit.
                CommonStubNew.lblMsg_Text = CommonStubNew.lblMsg_Text & pOutReason
                GoTo getout
            End If
        End If

        ' GlobalTaxCalculation is only sent when the caller picks a value other than
        ' NotApplicable; otherwise the field is left unspecified.
        If Not pGlobalTaxCalculation = Intuit.Ipp.Data.GlobalTaxCalculationEnum.NotApplicable Then
            pOutInvoice.GlobalTaxCalculation = pGlobalTaxCalculation
            pOutInvoice.GlobalTaxCalculationSpecified = True
        End If

        '  Start on the fun Stuff ***********************************************************

        strResult = ""


        ' Tax Line Items need to be done this way

        TxnTaxDetail = New Intuit.Ipp.Data.TxnTaxDetail
        ' pDoTax defaults to True, so a tax detail is requested unless the caller passes pDoTax
        ' False with a zero tax amount. It is attached only when QBAPITaxLineAdd returns one.
        If pTaxAmt <> 0 OrElse pDoTax Then
            TxnTaxDetail = QBAPITaxLineAdd(pTaxCode, pTaxCodeID, "", "", False, "")

            If Not TxnTaxDetail Is Nothing Then pOutInvoice.TxnTaxDetail = TxnTaxDetail

        End If


        If Not String.IsNullOrEmpty(pPrivateNote) Then
            pOutInvoice.PrivateNote = pPrivateNote
        End If

        If Not String.IsNullOrEmpty(pCustomerMemo) Then
            If pOutInvoice.CustomerMemo Is Nothing Then pOutInvoice.CustomerMemo = New MemoRef
            pOutInvoice.CustomerMemo.Value = pCustomerMemo
        End If
        ' BillEmail is always attached, even when it ends up without an address. An address from
        ' the caller wins; otherwise, with pUseEmailByDefault, the address stored for the resolved
        ' customer Id is used.
        pOutInvoice.BillEmail = New EmailAddress
        If pEmailAddr = "" Then 'did not get one in the call
            If pUseEmailByDefault Then 'use the one on file with this customer
                pEmailAddr = GetEmailFromCustomerId(tmpCustId, pOutReason)
            End If
        End If
        If pEmailAddr <> "" Then
            pOutInvoice.BillEmail.Address = pEmailAddr
        End If


        Dim xClassId As String
        xClassId = pClassId ''will be null if not passed

        ' An explicit class Id wins; otherwise the class is looked up by name and the first
        ' match's Id is used. When the name matches nothing, xClassId stays Nothing and the
        ' invoice simply gets no class.
        If Not String.IsNullOrEmpty(pClass) OrElse Not String.IsNullOrEmpty(pClassId) Then
            If String.IsNullOrEmpty(pClassId) Then
                Dim tmpClass As List(Of Intuit.Ipp.Data.Class)
                tmpClass = QBAPIClassQuerySub(pClass, Nothing, Nothing, "", Nothing, Nothing, Nothing, "")
                If (Not tmpClass Is Nothing) AndAlso tmpClass.Count > 0 Then
                    xClassId = tmpClass(0).Id
                End If
            End If
        End If
        Try
            If (Not xClassId Is Nothing) Then
                pOutInvoice.ClassRef = New ReferenceType
                pOutInvoice.ClassRef.Value = xClassId
                Call QBSetValRN(pOutInvoice.ClassRef, pClass, False, "")
            End If
        Catch ex As Exception
            pOutReason = " Invoice / Class failed class=" & pClass & "id=" & pClassId & " " & ex.Message & " " &
                         ex.InnerException.Message
            Return bRet
        End Try
        ' The ship method text is used as both the reference name and its value.
        If Not String.IsNullOrEmpty(pShipMethod) Then
            pOutInvoice.ShipMethodRef = New ReferenceType
            pOutInvoice.ShipMethodRef.name = pShipMethod
            pOutInvoice.ShipMethodRef.Value = pShipMethod
        End If

        If aIsNotNil(pShipDate) Then 'Is the ShipDate String valid?
            If Date.TryParse(pShipDate, dTmp) Then
                pOutInvoice.ShipDate = CDate(dTmp)
                pOutInvoice.ShipDateSpecified = True
            Else
                pOutReason = "Invalid Ship Date " & pShipDate
                pOutReason = "Invalid ShipDate " & pShipDate
                GoTo getout
            End If
        End If

        ' put in the bill and ship addresses if passed
        CommonStubNew.WhereAt = "Do pOutInvoice Bill addr"
        ' Each address array is turned into an address object by DoCommonAddr; a Nothing array
        ' leaves that address unset.
        If pBillAddrAR IsNot Nothing Then
            pOutInvoice.BillAddr = DoCommonAddr(pBillAddrAR)
        End If
        CommonStubNew.WhereAt = "Do Invoice Ship addr"
        If pShipAddrAR IsNot Nothing Then
            pOutInvoice.ShipAddr = DoCommonAddr(pShipAddrAR)
        End If

        Call QBSetVal(pOutInvoice.TrackingNum, pTrackingNum, False, False, False, True, False, "")

        Dim DeptId As String
        Dim TermId As String

        DeptId = Nothing

        ' Department is resolved like class, except that a name matching nothing fails the call.
        ' Single quotes in the name are escaped with a backslash for the query, e.g. O'Neil
        ' becomes 'O\'Neil'.
        If Not String.IsNullOrEmpty(pDepartment) OrElse Not String.IsNullOrEmpty(pDepartmentID) Then
            DeptId = pDepartmentID
            If String.IsNullOrEmpty(DeptId) Then
                ctx = "SELECT * FROM Department " &
                      "WHERE Name = '" & pDepartment.Replace("'", "\'") & "' " &
                      "MaxResults 1"
                Dim DeptQry As Intuit.Ipp.QueryFilter.QueryService(Of Intuit.Ipp.Data.Department) _
                        = New Intuit.Ipp.QueryFilter.QueryService(Of Intuit.Ipp.Data.Department)(theContext)

                Try
                    Dim tdept As Intuit.Ipp.Data.Department
                    tdept = DeptQry.ExecuteIdsQuery(ctx).FirstOrDefault
                    If tdept Is Nothing Then
                        pOutReason = " Dept/loc not found " & pDepartment
                        Return bRet
                    End If
                    DeptId = tdept.Id
                Catch ex As Exception
                    pOutReason = " Dept/loc query failed " & ex.Message
                    Return bRet
                End Try

            End If
            If Not String.IsNullOrEmpty(DeptId) Then
                pOutInvoice.DepartmentRef = New ReferenceType
                pOutInvoice.DepartmentRef.Value = DeptId
            End If
        End If
        TermId = Nothing

        ' Terms are resolved like departments: an Id wins, otherwise one Term is looked up by
        ' escaped name, and a missing or failed lookup ends the call with a reason.
        If Not String.IsNullOrEmpty(pTerms) OrElse Not String.IsNullOrEmpty(pTermsID) Then
            TermId = pTermsID
            If String.IsNullOrEmpty(TermId) Then
                ctx = "SELECT * FROM Term " &
                      "WHERE Name = '" & pTerms.Replace("'", "\'") & "' " &
                      "MaxResults 1"
                Dim TermQry As Intuit.Ipp.QueryFilter.QueryService(Of Intuit.Ipp.Data.Term) _
                        = New Intuit.Ipp.QueryFilter.QueryService(Of Intuit.Ipp.Data.Term)(theContext)

                Try
                    Dim tterm As Intuit.Ipp.Data.Term
                    tterm = TermQry.ExecuteIdsQuery(ctx).FirstOrDefault
                    If tterm Is Nothing Then
                        pOutReason = " Invoice Terms not found " & pTerms
                        Return bRet
                    End If
                    TermId = tterm.Id
                Catch ex As Exception
                    pOutReason = " Invoice Terms query failed " & ex.Message
                    Return bRet
                End Try

            End If
            If Not String.IsNullOrEmpty(TermId) Then
                pOutInvoice.SalesTermRef = New ReferenceType
                pOutInvoice.SalesTermRef.Value = TermId
            End If
        End If


        ''Adding Customfields to Invoice
        If Not pCFAR Is Nothing AndAlso pCFAR.Length > 0 Then
            Dim listCF As List(Of CustomField) = New List(Of CustomField)
            Dim cfArray As CustomField() = Nothing

            ' Each entry is "name<TAB>value" or a bare value, and its position sets DefinitionId
            ' to index plus one. Example: {"Region<TAB>West", "", "X"} gives a three-slot array.
            ' Slot 0 is named Region with value West and DefinitionId 1, slot 1 stays Nothing
            ' because the entry is empty, and slot 2 has value X, no name and DefinitionId 3.
            cfArray = New CustomField(pCFAR.Length() - 1) {}
            For x = 0 To pCFAR.Length - 1
                Dim cf As CustomField = New CustomField
                If pCFAR(x) <> "" Then
                    Dim cfArr As String() = pCFAR(x).Split(vbTab)
                    If cfArr.Length >= 2 Then
                        cf.DefinitionId = x + 1
                        cf.Name = cfArr(0)
                        cf.AnyIntuitObject = cfArr(1)
                        cf.Type = Intuit.Ipp.Data.CustomFieldTypeEnum.StringType
                        listCF.Add(cf)
                        cfArray(x) = cf
                    ElseIf cfArr.Length = 1 Then
                        cf.DefinitionId = x + 1
                        cf.AnyIntuitObject = cfArr(0)
                        cf.Type = Intuit.Ipp.Data.CustomFieldTypeEnum.StringType
                        listCF.Add(cf)
                        cfArray(x) = cf
                    End If

                End If
            Next x
            ' The array is as long as the input, so it is attached even when some slots are
            ' Nothing. The cast to IntuitEntity is how the CustomField property is reached.
            If cfArray IsNot Nothing AndAlso cfArray.Count > 0 Then
                CType(pOutInvoice, IntuitEntity).CustomField = cfArray
            End If

        End If


        ' Test mode needs an item named Test. It adds one line of quantity 4 at unit price 25,
        ' amount 100 (4 × 25), with tax code TAX, then posts the invoice.
        If pDoLineTest Then ' need to create Line object


            '' Need to get an item from QB to test
            tmpQuery = New QueryService(Of Intuit.Ipp.Data.Item)(theContext)
            ctx = "Select * From Item StartPosition 1 MaxResults 1"
            ctx = "Select * From Item Where Name='Test'  MaxResults 1"
            ' Only the first Item named Test is used; without one, the call ends at the logged
            ' exit with False.
            tItem = tmpQuery.ExecuteIdsQuery(ctx).FirstOrDefault()
            If tItem Is Nothing Then
                pOutReason = "Test item not found "
                GoTo getout
            End If

            x = 3

            Lines = New List(Of Intuit.Ipp.Data.Line)

            Line = New Intuit.Ipp.Data.Line
            salesItemLineDetail = New Intuit.Ipp.Data.SalesItemLineDetail
            LineCounter = 0

            Line.Amount = 100
            Line.AmountSpecified = True

            Line.Description = "line 1"
            Line.DetailType = Intuit.Ipp.Data.LineDetailTypeEnum.SalesItemLineDetail
            Line.DetailTypeSpecified = True

            salesItemLineDetail.Qty = 4
            salesItemLineDetail.QtySpecified = True
            salesItemLineDetail.ItemRef = New ReferenceType With {.name = tItem.Name, .Value = tItem.Id}

            ' The unit price is stored in AnyIntuitObject, and ItemElementName marks that value as
            ' UnitPrice for serialization.
            salesItemLineDetail.AnyIntuitObject = 25D
            salesItemLineDetail.ItemElementName = Intuit.Ipp.Data.ItemChoiceType.UnitPrice

            salesItemLineDetail.TaxCodeRef = New ReferenceType With {.Value = "TAX"}


            Line.AnyIntuitObject = salesItemLineDetail

            Lines.Add(Line)

            pOutInvoice.Line = Lines.ToArray()

            Try
                Dim returnedInv As Invoice
                ' On success the service's copy replaces pOutInvoice, so the caller gets the
                ' server-assigned Id and SyncToken needed for later updates. An exception only
                ' sets pOutReason, leaving bRet False.
                returnedInv = tmpDS.Add(pOutInvoice)
                bRet = If(returnedInv Is Nothing, False, True)
                If bRet Then
                    pOutReason = "Invoice created OK "
                    pOutInvoice = returnedInv
                    pOutId = returnedInv.Id
                    pOutSyncToken = returnedInv.SyncToken
                Else
                    pOutReason = "Invoice could not be created "
                End If

            Catch ex As Exception
                x = 3 ''let me stop here
                xxxx = ex.Source
                pOutReason = ex.Message
            End Try

        Else
            ' Without test mode nothing is sent: success only means the invoice object was built.
            bRet = True
        End If   ''End of Ad invoice and put LineItem



' Paths that jump here log the result and reason; the direct Return statements above skip this
' log.
getout:

        Call CommonStubNew.fnDebug("AB API Invoice Add Sub Exit " & CStr(bRet) & " " & pOutReason, 5, False, True, True,
                                   False, False)

        Return bRet

    End Function

    ''' <summary>
    ''' Links an invoice to another transaction by sending a sparse update that carries only Id,
    ''' SyncToken and one LinkedTxn. Id and SyncToken come from pInvoiceRet unless pId or pSyncToken
    ''' is non-empty, but pInvoiceRet must not be Nothing either way. Only the Boolean result and
    ''' pOutReason report the outcome; pInvoiceRet is left as passed.
    ''' </summary>
    Shared Function QBAPIInvoiceModSub(ByRef pInvoiceRet As Intuit.Ipp.Data.Invoice,
                                       ByVal pId As String,
                                       ByVal pSyncToken As String,
                                       ByVal pLinkingId As String,
                                       Optional ByVal pLinkingType As String = "ReceivePayment",
                                       Optional ByVal pSparse As Boolean = True,
                                       Optional ByRef pOutReason As String = "") As Boolean

        Dim tmpInv As Intuit.Ipp.Data.Invoice
        Dim tId As String
        Dim tSyncToken As String
        Dim tLinkedTxns As List(Of Intuit.Ipp.Data.LinkedTxn)
        Dim tLinkedTxn As Intuit.Ipp.Data.LinkedTxn
        Dim bRet As Boolean
        Dim i As Integer = 0

        Dim tmpStr As String = ""

        bRet = False
        tId = Nothing
        tSyncToken = Nothing

        tmpInv = New Intuit.Ipp.Data.Invoice

        If pInvoiceRet Is Nothing Then
            pOutReason = "Invoice Mod invoice ret is null"
            Return bRet
        End If

        tId = pInvoiceRet.Id
        tSyncToken = pInvoiceRet.SyncToken

        ' With pSparse True (the default), fields not set on tmpInv are left as they are on the
        ' server, which is what lets this near-empty object change only the links.
        tmpInv.sparse = pSparse
        tmpInv.sparseSpecified = True

        If Not String.IsNullOrEmpty(pId) Then tId = pId
        If Not String.IsNullOrEmpty(pSyncToken) Then tSyncToken = pSyncToken

        If Not String.IsNullOrEmpty(pLinkingId) Then
            tLinkedTxns = New List(Of Intuit.Ipp.Data.LinkedTxn)
            tLinkedTxn = New Intuit.Ipp.Data.LinkedTxn
            tLinkedTxn.TxnId = pLinkingId
            ' pLinkingType names the linked transaction's type and defaults to ReceivePayment.
            tLinkedTxn.TxnType = pLinkingType
            tLinkedTxns.Add(tLinkedTxn)

            tmpInv.Id = tId
            ' The SyncToken has to match the server's current one, so an out-of-date token makes
            ' the service reject the update.
            tmpInv.SyncToken = tSyncToken

            tmpInv.LinkedTxn = tLinkedTxns.ToArray

            Try
                Dim tmpChk As Invoice
                tmpChk = TheDataService.Update(tmpInv)
                bRet = If(tmpChk Is Nothing, False, True)
                If bRet Then
                    pOutReason = "invoice updated OK "
                Else
                    pOutReason = "invoice could not be updated "
                End If
            Catch ie As Exception
                Dim strOut As String = ""
                ' Service faults arrive as an IdsException wrapped in InnerException; when
                ' present, the first inner error's Detail is appended to the reason.
                Dim tmpex As Intuit.Ipp.Exception.IdsException = TryCast(ie.InnerException, Intuit.Ipp.Exception.IdsException)
                If (tmpex IsNot Nothing AndAlso tmpex.InnerExceptions IsNot Nothing _
                    AndAlso tmpex.InnerExceptions.Count > 0) Then
                    strOut = vbCrLf & tmpex.Message & vbCrLf & tmpex.InnerExceptions(0).Detail
                End If
                pOutReason = " " & ie.Message & strOut
                Return bRet
            End Try
        Else
            pOutReason = "Linking ID is missing "
            Return bRet
        End If

        Return (bRet)

    End Function
End Class
