' Creates and updates QuickBooks Online credit memos. QBAPICreditMemoAddSub turns customer, class,
' department and terms names or ids into references and fills a new CreditMemo that is handed back
' through its ByRef argument. Only when pDoLineTest is set does it add a fixed test line and send
' the memo with DataService.Add. QBAPICreditMemoModSub sends a sparse update that carries only Id,
' SyncToken and a LinkedTxn entry pointing at another transaction. Both report through pOutReason
' and return False on failure; the add relies on the shared theContext and the update on the
' shared TheDataService.
Imports System.Web
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.LinqExtender

Partial Public Class QBAPIV3Cl



    ''' <summary>
    ''' Returns True either after building the header when pDoLineTest is False, or after the
    ''' service accepts the memo with its test line. Every earlier problem returns False with
    ''' pOutReason set. Any CreditMemo passed in is replaced by a new object.
    ''' </summary>
    Public Shared Function QBAPICreditMemoAddSub(ByRef creditMemo As CreditMemo, _
                                              ByVal pCustId As String, _
                              Optional ByVal pName As String = Nothing, _
                              Optional ByVal pTxnDate As String = Nothing, _
                              Optional ByVal pDocNum As String = Nothing, _
                              Optional ByVal pDoLineTest As Boolean = False, _
                              Optional ByVal pPrivateNote As String = Nothing, _
                              Optional ByVal pCustomerMemo As String = Nothing, _
                              Optional ByVal pBillAddrAR As String() = Nothing, _
                              Optional ByVal pShipAddrAR As String() = Nothing, _
                              Optional pClass As String = Nothing, _
                              Optional pClassId As String = Nothing, _
                              Optional pDueDate As String = Nothing, _
                              Optional pShipMethod As String = Nothing, _
                              Optional pShipDate As String = Nothing, _
                              Optional pPrintStatus As String = Nothing, _
                              Optional pEmailStatus As String = Nothing, _
                              Optional pAccntRec As String = Nothing, _
                              Optional pAutoDoc As Boolean = False, _
                              Optional pEmailAddr As String = Nothing, _
                              Optional pUseEmailByDefault As Boolean = True, _
                              Optional pDepartment As String = Nothing, _
                              Optional pDepartmentID As String = Nothing, _
                              Optional pTerms As String = Nothing, _
                              Optional pTermsID As String = Nothing, _
                              Optional pTaxCode As String = Nothing, _
                              Optional pTaxCodeID As String = Nothing, _
                              Optional pTaxAmt As Decimal = Nothing, _
                              Optional pDoTax As Boolean = True, _
                              Optional pDiscountCode As String = Nothing, _
                              Optional pDiscountCodeID As String = Nothing, _
                              Optional pDiscountAmt As String = Nothing, _
                              Optional pApplyTaxAfterDiscount As Boolean = False, _
                             Optional ByRef pOutReason As String = "") As Boolean

        QBAPICreditMemoAddSub = False
        Dim errCount As Integer = 0

        Dim itemQueryService As QueryService(Of Intuit.Ipp.Data.Item)

        Dim pItem As Intuit.Ipp.Data.Item

        Dim newLine As Line
        Dim lines As List(Of Line)

        '=================== Header Vars =======================
        Dim custId As String
        Dim classId As String
        Dim useDate As Date
        Dim lRealmId As String
        Dim taxCodeRef As String ' ="TAX"
        Dim useDepartmentId As String
        Dim useTermsId As String

        Dim sql As String = ""

        Dim lAccessToken As String
        Dim lAccessTokenSecret As String
        Dim lConsumerKey As String
        Dim lConsumerSecret As String

        Dim theServiceContext As ServiceContext
        Dim theDataSvc As DataService

        Dim goodProcess As Boolean

        goodProcess = False 'cumulative pass/fail result from beginning to end


        theDataSvc = Nothing
        theServiceContext = Nothing 'We get a new ServiceContext for every request

        lRealmId = ""

        lAccessToken = ""
        lAccessTokenSecret = ""
        lConsumerKey = ""
        lConsumerSecret = ""

        'Get the service context.  
        If theContext Is Nothing Then
            ' QBAPIHouseKeeper runs only when the shared theContext does not exist yet. If it
            ' fails, the call ends and its own message stays in pOutReason.
            If QBAPIHouseKeeper(lRealmId, lAccessToken, lAccessTokenSecret, lConsumerKey, lConsumerSecret, theServiceContext, theDataSvc, False, Nothing, pOutReason) = False Then
                Return goodProcess ' QBAPIHouseKeeper has own message
            End If
        End If


        theServiceContext = theContext

        Dim taxCodeQueryService As New QueryService(Of TaxCode)(theServiceContext)
        Dim theTaxCode As TaxCode = Nothing

        'Begin
        taxCodeRef = Nothing


        ' Create creditMemo 

        If String.IsNullOrEmpty(pCustId) AndAlso String.IsNullOrEmpty(pName) Then
            pOutReason = "creditMemo Customer is missing "
            Return goodProcess
        Else
            custId = pCustId
        End If


        Dim cust As Customer = Nothing

        ' With no id, the customer is found by name and the first match is used; no match returns
        ' False.
        If String.IsNullOrEmpty(custId) Then
            Dim custList As List(Of Customer) = QBAPICustomerQuerySub(pName, Nothing, Nothing, "", "", "")
            If custList Is Nothing OrElse custList.Count = 0 Then
                pOutReason = "creditMemo Customer not found " & pName
                Return goodProcess
            End If
            cust = custList(0)
            custId = cust.Id
        End If


        'Build creditMemo ============================================
        creditMemo = New CreditMemo

        'Create creditMemo headers
        creditMemo.CustomerRef = New ReferenceType
        ' CustomerRef.name is pName even when only an id was passed, so it may be blank.
        creditMemo.CustomerRef.name = pName
        creditMemo.CustomerRef.Value = custId

        ' Nothing leaves DocNumber unset, while an empty string sets it to empty.
        If pDocNum IsNot Nothing Then
            creditMemo.DocNumber = pDocNum
        End If


        If aIsNotNil(pTxnDate) Then
            ' Text that TryParse rejects ends the call, with pOutReason reading "Invalid date"
            ' followed by the text.
            If Date.TryParse(pTxnDate, useDate) = False Then 'bad date
                pOutReason = "Invalid TxnDate " & pTxnDate
                pOutReason = "Invalid date " & pTxnDate
                Return goodProcess
            Else
                If pTxnDate = "" Then
                    ' leave today's date in place
                Else
                    creditMemo.TxnDate = useDate
                    creditMemo.TxnDateSpecified = True
                End If
            End If
        End If

        'Tax Detail
        Dim theTxnTaxDetail As TxnTaxDetail = New TxnTaxDetail()
        ' pTaxAmt defaults to Nothing, which for a Decimal is 0. Tax detail is therefore requested
        ' when a nonzero amount is passed or pDoTax is set, and it is attached only when the
        ' helper returns one.
        If pTaxAmt <> Nothing OrElse pDoTax = True Then
            theTxnTaxDetail = QBAPITaxLineAdd(pTaxCode, pTaxCodeID, "", "", False, "")
            If theTxnTaxDetail IsNot Nothing Then
                creditMemo.TxnTaxDetail = theTxnTaxDetail
            End If
        End If

        If Not String.IsNullOrEmpty(pPrivateNote) Then
            creditMemo.PrivateNote = pPrivateNote
        End If


        If Not String.IsNullOrEmpty(pCustomerMemo) Then
            creditMemo.CustomerMemo = New MemoRef
            creditMemo.CustomerMemo.Value = pCustomerMemo
        End If

        creditMemo.BillEmail = New EmailAddress

        ' A blank address is filled from the customer only when pUseEmailByDefault is set, and the
        ' lookup uses pCustId as it was passed. BillEmail is attached even when no address is
        ' found.
        If pEmailAddr = "" Then
            If pUseEmailByDefault Then
                pEmailAddr = GetEmailFromCustomerId(pCustId, pOutReason)
            End If
        End If

        If pEmailAddr <> "" Then
            creditMemo.BillEmail.Address = pEmailAddr
        End If


        classId = pClassId

        ' An explicit class id is used as is. Otherwise the name is looked up and the first match
        ' taken; an unmatched name leaves classId equal to pClassId and does not fail the call.
        If Not String.IsNullOrEmpty(pClass) OrElse Not String.IsNullOrEmpty(pClassId) Then
            If String.IsNullOrEmpty(pClassId) Then
                Dim clsList As List(Of Intuit.Ipp.Data.Class) = QBAPIClassQuerySub(pClass, Nothing, Nothing, "", Nothing, Nothing, Nothing, "")
                If clsList IsNot Nothing AndAlso (clsList.Count > 0) Then
                    classId = clsList(0).Id
                End If
            End If
        End If

        ' Setting ClassRef is guarded, so an exception here returns False with the class name and
        ' id in pOutReason.
        Try
            If classId IsNot Nothing Then
                creditMemo.ClassRef = New ReferenceType
                creditMemo.ClassRef.Value = classId
            End If
        Catch ex As Exception
            pOutReason = " Credit Memo / Class failed class=" & pClass & "id=" & pClassId & " " & ex.Message & " " & ex.InnerException.Message
            Return goodProcess
        End Try

        ' The ship method text is used as both name and value, with no lookup.
        If Not String.IsNullOrEmpty(pShipMethod) Then
            creditMemo.ShipMethodRef = New ReferenceType
            creditMemo.ShipMethodRef.name = pShipMethod
            creditMemo.ShipMethodRef.Value = pShipMethod
        End If

        ' ShipDate reuses useDate as the parse target, and unparseable text ends the call with
        ' "Invalid ShipDate".
        If aIsNotNil(pShipDate) Then
            If Date.TryParse(pShipDate, useDate) = False Then 'bad date
                pOutReason = "Invalid Ship Date " & pShipDate
                pOutReason = "Invalid ShipDate " & pShipDate
                Return goodProcess
            Else
                creditMemo.ShipDate = useDate
                creditMemo.ShipDateSpecified = True
            End If
        End If


        CommonStubNew.WhereAt = "Do creditMemo Bill addr"
        If pBillAddrAR IsNot Nothing Then
            creditMemo.BillAddr = DoCommonAddr(pBillAddrAR)
        End If

        CommonStubNew.WhereAt = "Do creditMemo Ship addr"
        If pShipAddrAR IsNot Nothing Then
            creditMemo.ShipAddr = DoCommonAddr(pShipAddrAR)
        End If


        useDepartmentId = Nothing 'Must assign to object type, since vb.net does not set variables to null

        ' The department is queried by name only when no id was passed, with single quotes escaped
        ' by a backslash. A name with no match makes FirstOrDefault return Nothing, so reading Id
        ' throws, and the Catch returns False with the query-failure message.
        If Not String.IsNullOrEmpty(pDepartment) OrElse Not String.IsNullOrEmpty(pDepartmentID) Then
            useDepartmentId = pDepartmentID 'Allow user to pass id directly
            If String.IsNullOrEmpty(useDepartmentId) Then

                sql = "SELECT * FROM Department WHERE Name = '" & pDepartment.Replace("'", "\'") & "' MaxResults 1"

                Dim depQueryService As QueryService(Of Department) = New QueryService(Of Department)(theContext)

                Dim pDepartment1 As Department

                Try
                    pDepartment1 = depQueryService.ExecuteIdsQuery(sql).FirstOrDefault
                    useDepartmentId = pDepartment1.Id
                Catch ex As Exception
                    pOutReason = " Dept/loc query failed " & ex.Message
                    Return goodProcess
                End Try

            End If
            If Not String.IsNullOrEmpty(useDepartmentId) Then
                creditMemo.DepartmentRef = New ReferenceType
                creditMemo.DepartmentRef.Value = useDepartmentId
            End If
        End If


        useTermsId = Nothing 'Must assign to object type, since vb.net does not set variables to null

        ' Terms follow the same pattern as the department: a given id is used, otherwise the first
        ' Term with that name, and a missing match returns False through the Catch.
        If Not String.IsNullOrEmpty(pTerms) OrElse Not String.IsNullOrEmpty(pTermsID) Then
            useTermsId = pTermsID 'Allow user to pass id directly
            If String.IsNullOrEmpty(useTermsId) Then

                sql = "SELECT * FROM Term WHERE Name = '" & pTerms.Replace("'", "\'") & "' MaxResults 1"

                Dim depQueryService As QueryService(Of Term) = New QueryService(Of Term)(theContext)

                Dim pTerm1 As Term

                Try
                    pTerm1 = depQueryService.ExecuteIdsQuery(sql).FirstOrDefault
                    useTermsId = pTerm1.Id
                Catch ex As Exception
                    pOutReason = " creditMemo Terms query failed " & ex.Message
                    Return goodProcess
                End Try

            End If
            If Not String.IsNullOrEmpty(useTermsId) Then
                creditMemo.SalesTermRef = New ReferenceType
                creditMemo.SalesTermRef.Value = useTermsId
            End If
        End If


        ' Without pDoLineTest, the header-only memo is returned through creditMemo and nothing is
        ' sent to the service.
        If Not pDoLineTest Then Return True

        '================================================================================
        'LineLevel

        itemQueryService = New QueryService(Of Intuit.Ipp.Data.Item)(theContext)

        sql = "Select * From Item StartPosition 1 MaxResults 1"
        ' This second assignment replaces the first, so the line uses the item named Test, and the
        ' call fails if no such item exists.
        sql = "Select * From Item Where Name='Test' " & " MaxResults 1"

        pItem = itemQueryService.ExecuteIdsQuery(sql).FirstOrDefault
        If pItem Is Nothing Then
            pOutReason = "creditMemo line test item not found "
            Return goodProcess
        End If

        errCount = 3

        lines = New List(Of Intuit.Ipp.Data.Line)
        newLine = New Line


        Dim SalesItemLineDetail1 As New SalesItemLineDetail
        Dim lineCnt As Integer = 0

        ' The test line's amount matches quantity times unit price: 4 × 25 = 100.
        newLine.Amount = New Decimal(100)
        newLine.AmountSpecified = True
        newLine.Description = "line 1"
        newLine.DetailType = LineDetailTypeEnum.SalesItemLineDetail
        newLine.DetailTypeSpecified = True

        SalesItemLineDetail1.Qty = New Decimal(4)
        SalesItemLineDetail1.QtySpecified = True
        SalesItemLineDetail1.ItemRef = New ReferenceType With {
            .name = pItem.Name,
            .Value = pItem.Id
        }

        ' The unit price goes into the generic AnyIntuitObject field, and ItemElementName tells
        ' the serializer which element that value stands for.
        SalesItemLineDetail1.AnyIntuitObject = New Decimal(25)
        SalesItemLineDetail1.ItemElementName = ItemChoiceType.UnitPrice
        SalesItemLineDetail1.TaxCodeRef = New ReferenceType With {
            .Value = "TAX"
        }


        newLine.AnyIntuitObject = SalesItemLineDetail1
        lines.Add(newLine)

        ' The array replaces any lines already on the memo; this memo gets exactly one line.
        creditMemo.Line = lines.ToArray()

        Try
            ' A DataService is built from theServiceContext when the housekeeping step did not
            ' supply one.
            If theDataSvc Is Nothing Then
                theDataSvc = New DataService(theServiceContext)
            End If
            Dim InvRet As CreditMemo = theDataSvc.Add(Of CreditMemo)(creditMemo)


            ' Add returns the created memo, so a non-Nothing result counts as success.
            goodProcess = (Not InvRet Is Nothing)
            If goodProcess = True Then
                pOutReason = "creditMemo created OK "
            Else
                pOutReason = "creditMemo could not be created "
            End If

        Catch ex As Exception
            Dim msg As String
            msg = ""
            ' Service errors can arrive as an IdsException inner exception. When it carries inner
            ' details, its message and the first detail are appended to pOutReason.
            Dim exidn As IdsException = TryCast(ex.InnerException, IdsException)
            If exidn IsNot Nothing AndAlso exidn.InnerExceptions IsNot Nothing AndAlso exidn.InnerExceptions.Count > 0 Then
                msg = vbCrLf & exidn.Message & vbCrLf & exidn.InnerExceptions(0).Detail
            End If

            pOutReason = " " & ex.Message & msg
            Return goodProcess
        End Try


        Return goodProcess

    End Function


    ''' <summary>
    ''' Links an existing credit memo to another transaction, by default an invoice, through an
    ''' update that carries only Id, SyncToken and LinkedTxn. pCreditMemoRet supplies the Id and
    ''' SyncToken, but a non-blank pId or pSyncToken takes their place.
    ''' </summary>
    Public Shared Function QBAPICreditMemoModSub(ByVal pCreditMemoRet As CreditMemo, ByVal pId As String, ByVal pSyncToken As String, ByVal pLinkingId As String, _
                                               Optional ByVal pLinkingType As String = "Invoice", _
                                               Optional pSparse As Boolean = True, _
                                               Optional ByRef pOutReason As String = "") As Boolean

        Dim errCount As Integer = 0
        Dim requestId As String = ""

        QBAPICreditMemoModSub = False 'Assume fail until we see otherwise
        Dim theCreditMemo As New CreditMemo
        Dim pCreditMemoId As String = Nothing
        Dim pCreditMemoSyncToken As String = Nothing

        If pCreditMemoRet Is Nothing Then
            pOutReason = "creditMemo Mod creditMemo ret is null"
            Return QBAPICreditMemoModSub
        Else
            pCreditMemoId = pCreditMemoRet.Id
            pCreditMemoSyncToken = pCreditMemoRet.SyncToken
        End If

        ' With sparse set, the service changes only the fields that are sent, so the rest of the
        ' stored memo is kept.
        theCreditMemo.sparse = pSparse
        theCreditMemo.sparseSpecified = True

        If Not String.IsNullOrEmpty(pId) Then
            pCreditMemoId = pId
        End If

        If Not String.IsNullOrEmpty(pSyncToken) Then
            pCreditMemoSyncToken = pSyncToken
        End If

        ' Id, SyncToken and the link are set only when a linking id is given. Without one, nothing
        ' is sent and False is returned with "Linking ID is missing".
        If Not String.IsNullOrEmpty(pLinkingId) Then

            Dim QBLink As LinkedTxn
            Dim linkList As New List(Of LinkedTxn)()
            QBLink = New Intuit.Ipp.Data.LinkedTxn
            QBLink.TxnId = pLinkingId
            QBLink.TxnType = pLinkingType ' "Invoice"
            linkList.Add(QBLink)

            theCreditMemo.Id = pCreditMemoId
            theCreditMemo.SyncToken = pCreditMemoSyncToken

            theCreditMemo.LinkedTxn = linkList.ToArray()


            Try
                ' Uses the shared TheDataService. Any exception is reduced to a fixed message
                ' without its detail, and the result stays False.
                Dim InvRet As CreditMemo = TheDataService.Update(Of CreditMemo)(theCreditMemo)

                QBAPICreditMemoModSub = Not InvRet Is Nothing
                If QBAPICreditMemoModSub = True Then
                    pOutReason = "creditMemo updated OK "
                Else
                    pOutReason = "creditMemo could not be updated "
                End If

            Catch ex As Exception
                pOutReason = " Failed to updated creditMemo "

            End Try


        Else
            pOutReason = "Linking ID is missing "
        End If

        Return QBAPICreditMemoModSub

    End Function


End Class
