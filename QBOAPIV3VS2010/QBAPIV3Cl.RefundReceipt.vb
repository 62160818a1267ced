' Queries, creates and names QuickBooks Online refund-receipt data. The query function picks one
' of three paths: customer/date filters when neither Id nor doc number is given, an exact
' DocNumber match, or a single Id. Each path accumulates RefundReceipt objects into a list, and
' runtime errors go to an On Error handler. The add function always obtains a fresh context and
' data service from QBAPIHouseKeeper. It then fills the receipt field by field, resolving class,
' payment method, department and terms to Ids, and posts it only when pDoLineTest is set. The two
' name lookups map an Id to a name through parallel cached arrays, loading the cache by query when
' it is still Nothing.
Imports Microsoft.VisualBasic
Imports System
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI.HtmlControls

Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.LinqExtender


Partial Public Class QBAPIV3Cl

    Public Shared Function QBAPIRefundReceiptQuerySub(Optional ByVal pName As String = Nothing, _
                                              Optional ByVal pId As String = Nothing, _
                                              Optional ByVal pDocNum As String = Nothing, _
                                              Optional ByVal pTxnDateFrom As String = Nothing, _
                                              Optional ByVal pTxnDateTo As String = Nothing, _
                                              Optional ByVal pModDateFrom As String = Nothing, _
                                              Optional ByVal pModTimeFrom As String = Nothing, _
                                              Optional ByVal pModDateTo As String = Nothing, _
                                              Optional ByVal pModTimeTo As String = Nothing, _
                                              Optional ByRef pOutCollection As Object = Nothing, _
                                              Optional ByRef pOutReason As String = "") As List(Of RefundReceipt)


        ' lGotId starts as pId and is replaced by the customer Id found for pName.
        Dim lGotName As String = pName
        Dim lGotId As String = pId
        Dim lSQL As String = Nothing
        ' lWhere starts as " WHERE " and becomes " AND " after the first filter is appended, so
        ' filters join correctly in any combination.
        Dim lWhere As String = " WHERE "
        Dim lCollection As Object
        Dim lOutList As Object
        Dim lQS As QueryService(Of RefundReceipt)
        Dim lCompanyName As String = Nothing
        Dim lOutObjs As New List(Of RefundReceipt)

        ' Any runtime error jumps to ErrHandler; outside MyTesting the function then ends without
        ' a Return and yields Nothing rather than the partial list.
        On Error GoTo ErrHandler

        pOutReason = ""
        pOutCollection = Nothing

        ' Uses the shared theContext directly with no housekeeper call, so that context must
        ' already be set up.
        lQS = New QueryService(Of RefundReceipt)(theContext)

        lCollection = Nothing
        lOutList = Nothing

        ' A Nothing string equals "" in VB, so this filter path runs whenever both Id and doc
        ' number are Nothing or empty.
        If pId = "" AndAlso pDocNum = "" Then
            lSQL = "SELECT * FROM RefundReceipt "
            If pName <> "" Then
                ' The name is resolved to a customer Id through the ByRef pOutId argument; if
                ' lGotId is still empty afterwards, the empty list is returned with a reason.
                QBAPICustomerQuerySub(pName, pOutId:=lGotId)
                If lGotId = "" Then
                    pOutReason = "Customer not found " & pName
                    Return lOutObjs
                End If
                ' With pName resolving to Id 12 and only pTxnDateFrom also set, the text becomes
                ' SELECT * FROM RefundReceipt  WHERE  CustomerRef = '12'  AND  TxnDate
                ' >='yyyy-MM-dd' followed by MaxResults 1000.
                lSQL = lSQL & lWhere & " CustomerRef = '" & lGotId & "' "
                lWhere = " AND "
            End If
            If pTxnDateFrom <> "" Then
                ' CDate parses the caller's text by the current culture, and a value it cannot
                ' parse raises an error that goes to ErrHandler.
                lSQL = lSQL & lWhere & " TxnDate >='" & Format(CDate(pTxnDateFrom), "yyyy-MM-dd") & "' "
                lWhere = " AND "
            End If
            If pTxnDateTo <> "" Then
                lSQL = lSQL & lWhere & " TxnDate <='" & Format(CDate(pTxnDateTo), "yyyy-MM-dd") & "' "
                lWhere = " AND "
            End If
            If pModDateFrom <> "" Then
                ' Date and optional time are joined and trimmed, formatted with or without the
                ' time part, and the space is then replaced by T, giving yyyy-MM-ddTHH:mm:ss when
                ' a time is given and yyyy-MM-dd when it is not.
                lSQL = lSQL & lWhere & " MetaData.LastUpdatedTime >='" & Replace(Format(CDate(Trim(pModDateFrom & " " & pModTimeFrom)), If(pModTimeFrom = "", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss")), " ", "T") & "' "
                lWhere = " AND "
            End If
            If pModDateTo <> "" Then
                lSQL = lSQL & lWhere & " MetaData.LastUpdatedTime <='" & Replace(Format(CDate(Trim(pModDateTo & " " & pModTimeTo)), If(pModTimeTo = "", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss")), " ", "T") & "' "
            End If
            ' Results are capped at 1000 rows per call; no paging is done.
            lSQL = lSQL & " MaxResults 1000 "
            ' The raw result is also handed back through the ByRef pOutCollection alongside the
            ' typed list.
            pOutCollection = lQS.ExecuteIdsQuery(lSQL)

            If pOutCollection Is Nothing Then
            Else
                For Each lAD As RefundReceipt In pOutCollection
                    ' Reading CustomerRef.name throws if a receipt has no CustomerRef, and that
                    ' error goes to ErrHandler.
                    lCompanyName = lAD.CustomerRef.name
                    B = True
                    lOutObjs.Add(lAD)
                Next
            End If
            Return lOutObjs
        End If

        If Not String.IsNullOrEmpty(pId) Then
            ' The Id query text is built here but executed only further down, where just its first
            ' row is kept.
            lSQL = "SELECT * FROM RefundReceipt WHERE Id = '" & pId.Replace("'", "\'") & "' MaxResults 2 "
        Else
                If Not String.IsNullOrEmpty(pDocNum) Then
                    ' Doc numbers are not treated as unique, so every match up to 1000 is
                    ' returned.
                    lSQL = "SELECT * FROM RefundReceipt WHERE DocNumber = '" & pDocNum.Replace("'", "\'") & "'  MaxResults 1000 "
                    pOutCollection = lQS.ExecuteIdsQuery(lSQL)

                    If pOutCollection Is Nothing Then
                    Else
                        For Each lAD As RefundReceipt In pOutCollection
                            lCompanyName = lAD.CustomerRef.name
                            B = True
                            lOutObjs.Add(lAD)
                        Next
                    End If
                    Return lOutObjs
                Else
                If String.IsNullOrEmpty(pTxnDateFrom) Then
                    If String.IsNullOrEmpty(pTxnDateTo) Then
                        If String.IsNullOrEmpty(pModDateFrom) Then
                            If String.IsNullOrEmpty(pModDateTo) Then
                                If String.IsNullOrEmpty(pModTimeFrom) Then
                                    If String.IsNullOrEmpty(pModTimeTo) Then
                                        If String.IsNullOrEmpty(pName) Then
                                            If String.IsNullOrEmpty(pId) Then
                                                If String.IsNullOrEmpty(pDocNum) Then
                                                    lSQL = "SELECT * FROM RefundReceipt  MaxResults 1000 "
                                                    pOutCollection = lQS.ExecuteIdsQuery(lSQL)
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If


        ' Only the Id path reaches here with a query to run; at most one receipt is added.
        If pId <> "" Then
            Dim lOne As RefundReceipt = lQS.ExecuteIdsQuery(lSQL).FirstOrDefault
            If lOne IsNot Nothing Then
                lOutObjs.Add(lOne)
            End If
        End If

        ' lCompanyName is reused to hold the count and SQL for the exit log entry.
        lCompanyName = " Nothing " & lSQL
        If lOutObjs IsNot Nothing Then lCompanyName = " Cnt=" & lOutObjs.Count & " " & lSQL
        fnDebug("AB API Refund Receipt Query Sub Exit " & lCompanyName & " " & pOutReason & lCompanyName, 5, False, True, True, False, False)

        Return lOutObjs

ErrHandler:
        ' Ern and Erd keep the error number and description, which are copied into pOutReason.
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "AB API Refund Receipt Query Sub Err=" & Ern & " " & Erd
        ' When MyTesting is set, execution stops in the debugger; L is reset to 0 first, so unless
        ' it is changed during the break, Resume retries the failing statement; 1 returns the list
        ' gathered so far and 2 resumes at the next statement.
        If MyTesting Then
            L = 0
            Debugger.Break()
            If L = 0 Then
                Resume
            End If
            If L = 1 Then
                Return lOutObjs
            End If
            If L = 2 Then
                Resume Next
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns True only when the service returns a created receipt, or when pDoLineTest is False
    ''' and the object was only built. Every other exit gives False, and pOutReason carries the
    ''' explanation.
    ''' </summary>
    Public Shared Function QBAPIRefundReceiptAddSub(ByRef pOutRefundReceipt As RefundReceipt, _
            ByVal pCustId As String, _
            Optional ByVal pName As String = Nothing, _
            Optional ByVal pTxnDate As String = "", _
            Optional ByVal pDocNum As String = "", _
            Optional ByVal pDoLineTest As Boolean = False, _
            Optional ByVal pPrivateNote As String = "", _
            Optional ByVal pCustomerMemo As String = "", _
            Optional ByVal pBillAddrAR() As String = Nothing, _
            Optional ByVal pShipAddrAR() As String = Nothing, _
            Optional ByVal pClass As String = "", _
            Optional ByVal pOutInClassID As String = "", _
            Optional ByVal pDueDate As String = "", _
            Optional ByVal pShipMethod As String = "", _
            Optional ByVal pShipDate As String = "", _
            Optional ByVal pPrintStatus As String = "", _
            Optional ByVal pEmailStatus As String = "", _
            Optional ByVal pAccntRec As String = "", _
            Optional ByVal pAutoDoc As Boolean = False, _
            Optional ByVal pEmailAddr As String = "", _
            Optional ByVal pUseEmailByDefault As Boolean = True, _
            Optional ByVal pDepartment As String = "", _
             Optional ByVal pDepartmentID As String = "", _
            Optional ByVal pTerms As String = "", _
             Optional ByVal pTermsID As String = "", _
            Optional ByVal pTaxCode As String = "", _
            Optional ByVal pTaxCodeID As String = "", _
             Optional ByVal pTaxAmt As Decimal = Nothing, _
             Optional ByVal pDoTax As Boolean = True, _
             Optional ByVal pDiscountCode As String = "", _
             Optional ByVal pDiscountCodeID As String = "", _
             Optional ByVal pDiscountAmt As String = "", _
            Optional ByVal pApplyTaxAfterDiscount As Boolean = False, _
            Optional ByVal pGlobalTaxCalculation As GlobalTaxCalculationEnum = GlobalTaxCalculationEnum.NotApplicable, _
            Optional ByVal pPaymentMethod As String = "", _
            Optional ByRef pOutInPaymentMethodId As String = "", _
            Optional ByRef pOutReason As String = "") As Boolean

        Dim lRealmId As String
        Dim lAccessToken As String
        Dim lAccessTokenSecret As String
        Dim lConsumerKey As String
        Dim lConsumerSecret As String
        Dim lIndex As Integer = 0
        Dim lValid As Date
        Dim lFound As Boolean = False
        Dim lItem As Intuit.Ipp.Data.Item
        Dim lQS2 As QueryService(Of Intuit.Ipp.Data.Item)
        Dim lL As Line
        Dim lLines As List(Of Line)
        Dim lQty As Integer
        Dim lSalesItemLineDetail As SalesItemLineDetail
        Dim lDepartmentID As String
        Dim lTermsID As String
        Dim lTaxDetail As TxnTaxDetail
        Dim lFilter As String = ""

        Dim lDataService As DataService = Nothing
        Dim lServiceContext As ServiceContext = Nothing

        lIndex = Nothing
        lRealmId = ""
        lAccessToken = ""
        lAccessTokenSecret = ""
        lConsumerKey = ""
        lConsumerSecret = ""

        ' Unlike the query function, this always calls the housekeeper; the local context and data
        ' service passed here are the ones every later query and the final Add use.
        If Not QBAPIHouseKeeper(lRealmId, lAccessToken, lAccessTokenSecret, lConsumerKey, lConsumerSecret, lServiceContext, lDataService, False, Nothing, pOutReason) Then
            Return False
        End If

        Dim lQS3 As QueryService(Of TaxCode) = New QueryService(Of TaxCode)(lServiceContext)
        Dim lTaxCode As TaxCode = Nothing
        Dim lTaxRate As String = Nothing

        Dim lGetRef As New ReferenceType

        ' The receipt is tied to the customer only through the Id in pCustId; no name lookup is
        ' done.
        pOutRefundReceipt = New RefundReceipt


        pOutRefundReceipt.CustomerRef = New ReferenceType
        pOutRefundReceipt.CustomerRef.Value = pCustId

        QBSetVal(pOutRefundReceipt.DocNumber, pDocNum, False, False, False, True, False, "")
        If aIsNotNil(pTxnDate) Then
            ' An unparsable TxnDate returns False, leaving pOutRefundReceipt holding the partly
            ' built receipt.
            If Not DateTime.TryParse(pTxnDate, lValid) Then
                pOutReason = "Invalid TxnDate " & pTxnDate
                pOutReason = "Invalid date " & pTxnDate
                Return False
            Else
                pOutRefundReceipt.TxnDate = lValid
                pOutRefundReceipt.TxnDateSpecified = True
            End If
        End If

        ' The Specified flag is needed so the serializer sends the value; NotApplicable, the
        ' default, leaves the field out.
        If pGlobalTaxCalculation <> GlobalTaxCalculationEnum.NotApplicable Then
            pOutRefundReceipt.GlobalTaxCalculation = pGlobalTaxCalculation
            pOutRefundReceipt.GlobalTaxCalculationSpecified = True
        End If

        lTaxDetail = New TxnTaxDetail
        ' pDoTax defaults to True, so a tax detail is requested unless the caller passes False
        ' with a zero amount; a Nothing result from QBAPITaxLineAdd leaves TxnTaxDetail unset.
        If pTaxAmt <> 0 OrElse pDoTax Then
            lTaxDetail = QBAPITaxLineAdd(pTaxCode, pTaxCodeID, "", "", False, "")
            If lTaxDetail Is Nothing Then
            Else
                pOutRefundReceipt.TxnTaxDetail = lTaxDetail
            End If
        End If

        If String.IsNullOrEmpty(pPrivateNote) Then
        Else
            pOutRefundReceipt.PrivateNote = pPrivateNote
        End If

        If String.IsNullOrEmpty(pCustomerMemo) Then
        Else
            ' The memo wrapper is created on demand before its Value is set.
            If pOutRefundReceipt.CustomerMemo Is Nothing Then
                pOutRefundReceipt.CustomerMemo = New MemoRef
            End If
            pOutRefundReceipt.CustomerMemo.Value = pCustomerMemo
        End If

        ' Class resolution order: the given Id, then the cached index from GetClassNdx into
        ' ClassIDAR, then a class query whose first result is used.
        If pClass = "" AndAlso pOutInClassID = "" Then
        Else
            If pOutInClassID = "" Then
                lIndex = GetClassNdx(pClass, "", pOutReason)
                If lIndex > -1 Then
                    pOutInClassID = ClassIDAR(lIndex)
                Else
                    Dim lClasses As List(Of [Class])
                    Dim topClassIds As Collection = Nothing
                    Dim lClassOut As [Class] = Nothing
                    lClasses = QBAPIClassQuerySub(pClass, Nothing, Nothing, "", topClassIds, lClassOut, Nothing, pOutReason)

                    If lClasses IsNot Nothing AndAlso lClasses.Count > 0 Then
                        pOutInClassID = lClasses.Item(0).Id
                    Else
                        pOutReason = "Class not found " & pClass & " " & pOutReason
                        ' Exit Function returns the default False with the reason set; the receipt
                        ' is left partly built.
                        Exit Function
                    End If
                End If
            End If

            pOutRefundReceipt.ClassRef = New ReferenceType
            If pClass = "" Then
            Else
                pOutRefundReceipt.ClassRef.name = pClass
            End If
            pOutRefundReceipt.ClassRef.Value = pOutInClassID

        End If

        Dim lPaymentMethods As List(Of PaymentMethod)
        ' pOutInPaymentMethodId is ByRef, so an Id resolved from the name is written back to the
        ' caller for later calls.
        If pPaymentMethod = "" AndAlso pOutInPaymentMethodId = "" Then
        Else
            If pOutInPaymentMethodId = "" Then
                lPaymentMethods = QBAPIPaymentMethodQuery(pPaymentMethod, Nothing, pOutInPaymentMethodId, pOutReason)

                ' An empty or Nothing list ends the call with False; otherwise the first method's
                ' Id is used.
                If aIsNothingOrEmpty(lPaymentMethods, "") Then
                    pOutReason = "Payment method not found " & pPaymentMethod
                    Exit Function
                Else
                    pOutInPaymentMethodId = lPaymentMethods.Item(0).Id
                End If
            End If
            pOutRefundReceipt.PaymentMethodRef = New ReferenceType
            pOutRefundReceipt.PaymentMethodRef.Value = pOutInPaymentMethodId
        End If

        If aIsNotNil(pShipDate) Then
            ' An invalid ship date ends with False; only the second message survives because it
            ' overwrites the first.
            If Not DateTime.TryParse(pShipDate, lValid) Then
                pOutReason = "Invalid Ship Date " & pShipDate
                pOutReason = "Invalid ShipDate " & pShipDate
                Exit Function
            Else
                pOutRefundReceipt.ShipDate = lValid
                pOutRefundReceipt.ShipDateSpecified = True
            End If
        End If

        If pDueDate <> "" Then
            If Not DateTime.TryParse(pDueDate, lValid) Then
                pOutReason = "Invalid Due date " & pDueDate
                ' The due-date message is also appended to the shared label text before returning
                ' False.
                CommonStubNew.lblMsg_Text = CommonStubNew.lblMsg_Text & pOutReason
                Exit Function
            Else
                pOutRefundReceipt.DueDate = lValid
                pOutRefundReceipt.DueDateSpecified = True
            End If
        End If

        WhereAt = "Do pOutRefundReceipt Bill addr"
        ' Addresses are built for any non-Nothing array, even one with only blank entries.
        If pBillAddrAR Is Nothing Then
        Else
            pOutRefundReceipt.BillAddr = DoCommonAddr(pBillAddrAR)
        End If

        WhereAt = "Do pOutRefundReceipt Ship addr"
        If pShipAddrAR Is Nothing Then
        Else
            pOutRefundReceipt.ShipAddr = DoCommonAddr(pShipAddrAR)
        End If

        lDepartmentID = Nothing
        If String.IsNullOrEmpty(pDepartment) AndAlso String.IsNullOrEmpty(pDepartmentID) Then
        Else
            lDepartmentID = pDepartmentID

            ' Department lookup: a query returning no row returns False, while a query that throws
            ' only records the reason and continues without a DepartmentRef.
            If String.IsNullOrEmpty(lDepartmentID) Then
                lFilter = "SELECT * FROM Department WHERE Name = '" & pDepartment.Replace("'", "\'") & "' MaxResults 1"

                Dim lQS As QueryService(Of Department) = New QueryService(Of Department)(lServiceContext)

                Dim q As Department

                Try
                    q = lQS.ExecuteIdsQuery(lFilter).FirstOrDefault()
                    If q Is Nothing Then
                        pOutReason = "Department not found " & pDepartment
                        Return False
                    End If
                    lDepartmentID = q.Id
                Catch ex As Exception
                    pOutReason = " Dept/loc query failed " & ex.Message
                End Try
            End If

            If Not String.IsNullOrEmpty(lDepartmentID) Then
                pOutRefundReceipt.DepartmentRef = New ReferenceType
                pOutRefundReceipt.DepartmentRef.Value = lDepartmentID
            End If
        End If


        lTermsID = Nothing
        If String.IsNullOrEmpty(pTerms) AndAlso String.IsNullOrEmpty(pTermsID) Then
        Else
            lTermsID = pTermsID
            ' Terms follow the same rules as the department: no match returns False, while an
            ' exception is recorded and the receipt continues without SalesTermRef.
            If String.IsNullOrEmpty(lTermsID) Then
                lFilter = "SELECT * FROM Term WHERE Name = '" & pTerms.Replace("'", "\'") & "' MaxResults 1"
                Dim lQS As QueryService(Of Term) = New QueryService(Of Term)(lServiceContext)
                Dim q As Term

                Try
                    q = lQS.ExecuteIdsQuery(lFilter).FirstOrDefault()
                    If q Is Nothing Then
                        pOutReason = "Terms not found " & pTerms
                        Return False
                    End If
                    lTermsID = q.Id
                Catch ex As Exception
                    pOutReason = " pOutRefundReceipt Terms query failed " & ex.Message
                End Try
            End If

            If Not String.IsNullOrEmpty(lTermsID) Then
                pOutRefundReceipt.SalesTermRef = New ReferenceType
                pOutRefundReceipt.SalesTermRef.Value = lTermsID
            End If
        End If

        ' Without the line test, True means the receipt was built but not posted.
        If Not pDoLineTest Then
            Return True
        End If

        lQS2 = New QueryService(Of Intuit.Ipp.Data.Item)(lServiceContext)
        lFilter = "Select * From Item StartPosition 1 MaxResults 1"

        lFilter = "Select * From Item Where Name='Test'  MaxResults 1"

        ' The test line requires an item named Test; the name is fixed in the query.
        lItem = lQS2.ExecuteIdsQuery(lFilter).FirstOrDefault()
        If lItem Is Nothing Then
            pOutReason = "Item not found Test"
            Return False
        End If

        lIndex = 3

        lLines = New List(Of Line)
        lL = New Line
        lSalesItemLineDetail = New SalesItemLineDetail
        lQty = 0
        ' Amount 100 equals Qty 4 × UnitPrice 25, with ItemElementName marking the choice value as
        ' UnitPrice.
        lL.Amount = New Decimal(100)
        lL.AmountSpecified = True
        lL.Description = "line 1"
        lL.DetailType = LineDetailTypeEnum.SalesItemLineDetail
        lL.DetailTypeSpecified = True
        lSalesItemLineDetail.Qty = 4
        lSalesItemLineDetail.QtySpecified = True
        lSalesItemLineDetail.ItemRef = New ReferenceType With {.name = lItem.Name, .Value = lItem.Id}
        lSalesItemLineDetail.AnyIntuitObject = New Decimal(25)
        lSalesItemLineDetail.ItemElementName = ItemChoiceType.UnitPrice
        lSalesItemLineDetail.TaxCodeRef = New ReferenceType With {.Value = "TAX"}
        lL.AnyIntuitObject = lSalesItemLineDetail
        lLines.Add(lL)
        pOutRefundReceipt.Line = lLines.ToArray()

        Dim lRefundReceipt As RefundReceipt
        Dim lAddDetail As String

        lRefundReceipt = pOutRefundReceipt
        Dim lIdsEx As Intuit.Ipp.Exception.IdsException

        Try
            ' lRefundReceipt is replaced by the service's result, while pOutRefundReceipt still
            ' refers to the object that was sent.
            lRefundReceipt = lDataService.Add(Of RefundReceipt)(lRefundReceipt)
            lFound = (Not lRefundReceipt Is Nothing)
            If lFound Then

                pOutReason = "pOutRefundReceipt created OK "

            Else

                pOutReason = "pOutRefundReceipt could not be created "

            End If
        Catch ex As Exception
            lAddDetail = ""
            ' An IdsException inside the wrapper adds its message and the Detail of its first
            ' inner exception to the reason.
            lIdsEx = TryCast(ex.InnerException, Intuit.Ipp.Exception.IdsException)
            If lIdsEx Is Nothing Then
            Else
                If lIdsEx.InnerExceptions Is Nothing OrElse lIdsEx.InnerExceptions.Count < 1 Then
                Else
                    lAddDetail = vbCrLf & lIdsEx.Message & vbCrLf & lIdsEx.InnerExceptions(0).Detail
                End If
            End If
            pOutReason = Convert.ToString(" " & ex.Message) + lAddDetail
            Return lFound
        End Try

        Return lFound

    End Function

    ''' <summary>
    ''' Finds the name for a tax code Id from the parallel arrays TaxCodeIDAR and TaxCodeAR, which
    ''' share indexes. pOutNdx is -5 when no search ran, -1 when the Id is absent, and otherwise the
    ''' index; for example, with TaxCodeIDAR = {"2","5"} and pId "5", pOutNdx is 1 and TaxCodeAR(1)
    ''' is returned.
    ''' </summary>
    Public Function GetTaxCodeNameFromId(ByVal pId As String, Optional ByRef pOutNdx As Integer = -4, Optional ByRef pOutReason As String = "") As String
        Dim lOutName As String

        lOutName = ""
        pOutReason = ""
        pOutNdx = -5

        ' An empty Id skips the lookup and returns an empty name, with pOutNdx still -5.
        If pId = "" Then
            pOutReason = "No Name"
            GoTo GetOut

        End If

        ' The tax code query runs only while TaxCodeAR is Nothing; an empty result leaves the name
        ' empty and pOutNdx at -5.
        If TaxCodeAR Is Nothing Then

            V = QBAPITaxCodeQuerySub("", Nothing, pOutReason)


            If aIsNothingOrEmpty(V, "") Then

                GoTo GetOut

            End If
        End If

        pOutNdx = Array.IndexOf(TaxCodeIDAR, pId)

        If pOutNdx > -1 Then

            lOutName = TaxCodeAR(pOutNdx)

        End If


GetOut:

        ' Every exit, found or not, passes through this log entry.
        fnDebug("Get Tax Code Name From Id " & lOutName & " " & pOutReason & " Name=" & pId & " ndx=" & CStr(pOutNdx), 5, False, True, True, False, False)

        Return lOutName

    End Function

    ''' <summary>
    ''' Works like the tax code lookup, using TaxRateIdAR for the search and TaxRateNmAR for the
    ''' names, but an empty Id is still searched.
    ''' </summary>
    Public Function GetTaxRateNameFromId(ByVal pId As String, Optional ByRef pOutNdx As Integer = -4, Optional ByRef pOutReason As String = "") As String
        Dim lOutName As String

        lOutName = ""
        pOutReason = ""
        pOutNdx = -5

        ' After the rate query, the name array is checked again, so a query that returns rows but
        ' leaves TaxRateNmAR Nothing still exits with an empty name and pOutNdx -5.
        If TaxRateNmAR Is Nothing Then

            V = QBAPITaxRateQuerySub("", Nothing, pOutReason)

            If aIsNothingOrEmpty(V, "") Then

                GoTo GetOut

            ElseIf TaxRateNmAR Is Nothing Then

                GoTo GetOut

            End If
        End If

        pOutNdx = Array.IndexOf(TaxRateIdAR, pId)

        If pOutNdx > -1 Then

            lOutName = TaxRateNmAR(pOutNdx)

        End If


GetOut:

        fnDebug("Get Tax Rate Name From Id " & lOutName & " " & pOutReason & " Name=" & pId & " ndx=" & CStr(pOutNdx), 5, False, True, True, False, False)

        Return lOutName

    End Function

End Class
