' Builds QuickBooks Online Payment objects from loosely typed string arguments and, when asked,
' sends them through TheDataService. QBAPIPaymentAddSub turns the customer, payment method,
' receivable account and deposit account into reference types and fills the header fields. It can
' also attach one line linked to a single invoice. QBAPIPaymentLineAddSub separately appends a
' standalone line, optionally linked to a transaction of any type, to a list the caller keeps.
' Both create the shared theContext through QBAPIHouseKeeper when it is still Nothing, so
' whichever runs first sets it up for later calls, and both report through ByRef outputs with
' pOutReason also written to the debug log on the Fini exit.
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.DataService

Partial Public Class QBAPIV3Cl


    ''' <summary>
    ''' Builds a Payment in pOutPaymentAdd and returns True on success. The two flags decide how far
    ''' it goes: with neither pDoLineTest nor pDoQBReq it returns as soon as the object is built;
    ''' with pDoLineTest alone it stops after building but still logs; only pDoQBReq sends the
    ''' payment and fills pOutPaymentRet, pOutId and pOutSyncToken from the created record.
    ''' </summary>
    Public Shared Function QBAPIPaymentAddSub(ByRef pOutPaymentRet As Intuit.Ipp.Data.Payment,
                                              ByRef pOutPaymentAdd As Intuit.Ipp.Data.Payment,
                                              ByRef pOutInCustId As String,
                                              Optional pName As String = Nothing,
                                              Optional pTxnDate As String = Nothing,
                                              Optional pDocNum As String = Nothing,
                                              Optional pDoLineTest As Boolean = False,
                                              Optional pPrivateNote As String = Nothing,
                                              Optional pCustomerMemo As String = Nothing,
                                              Optional pBillAddrAR As String() = Nothing,
                                              Optional pShipAddrAR As String() = Nothing,
                                              Optional pClass As String = Nothing,
                                              Optional pShipMethod As String = Nothing,
                                              Optional pShipDate As String = Nothing,
                                              Optional pPrintStatus As String = Nothing,
                                              Optional pEmailStatus As String = Nothing,
                                              Optional pAccntRec As String = Nothing,
                                              Optional pAccntAccRecId As String = Nothing,
                                              Optional pAutoDoc As Boolean = False,
                                              Optional pEmailAddr As String = Nothing,
                                              Optional pUseEmailByDefault As Boolean = True,
                                              Optional pDepartment As String = Nothing,
                                              Optional pDepartmentID As String = Nothing,
                                              Optional pTotalAmt As String = Nothing,
                                              Optional pPaymentMethod As String = Nothing,
                                              Optional pPaymentMethodId As String = Nothing,
                                              Optional pAccntDepositTo As String = Nothing,
                                              Optional pAccntDepositToId As String = Nothing,
                                              Optional pPayingId As String = Nothing,
                                              Optional pPayingDocNum As String = Nothing,
                                              Optional pApplyTaxAfterDiscount As Boolean = False,
                                              Optional pDoQBReq As Boolean = False,
                                              Optional ByRef pOutId As String = "",
                                              Optional ByRef pOutSyncToken As String = "",
                                              Optional pAddLine As Boolean = True,
                                              Optional ByRef pOutReason As String = "") As Boolean

        Dim myService As ServiceContext
        Dim myReferencetype As ReferenceType
        Dim myDataService As DataService
        Dim MyTxnDate As DateTime
        Dim RetB As Boolean
        Dim CountCI As Integer = 0
        Dim newLine As Intuit.Ipp.Data.Line
        Dim RS As String
        Dim ErrS As String = ""

        RetB = False
        myDataService = Nothing
        myService = Nothing
        ' From here on any runtime error jumps to L2, which records the error in pOutReason and
        ' normally resumes at Fini, so the call returns False unless RetB was already set.
        On Error GoTo L2
        ' The ByRef outputs are reset first so that an early failure does not leave values from a
        ' previous call in them.
        pOutReason = ""
        pOutPaymentAdd = Nothing
        pOutId = ""
        pOutSyncToken = ""
        pOutPaymentRet = Nothing

        ' theContext is shared across calls; the first call that finds it Nothing builds it
        ' through QBAPIHouseKeeper and stores it, and a failure here returns False before anything
        ' is logged.
        If theContext Is Nothing Then
            Dim lRealmId As String = ""
            Dim lAccessToken As String = ""
            Dim lAccessTokenSecret As String = ""
            Dim lConsumerKey As String = ""
            Dim lConsumerSecret As String = ""
            If Not QBAPIHouseKeeper(lRealmId, lAccessToken, lAccessTokenSecret, lConsumerKey, lConsumerSecret, myService, myDataService, False, Nothing, pOutReason) Then
                Return False
            End If
            theContext = myService
        End If
        myService = theContext
        Dim qs = New Intuit.Ipp.QueryFilter.QueryService(Of TaxCode)(theContext)
        Dim tc As Intuit.Ipp.Data.TaxCode = Nothing

        Dim TeST As String = Nothing
        myReferencetype = New ReferenceType
        pOutPaymentAdd = New Payment
        ' In Visual Basic a Nothing string compares equal to an empty string, so an omitted pName
        ' counts as blank here; at least one of customer id and name must be given.
        If pOutInCustId = "" AndAlso pName = "" Then
            pOutReason = "Name and Id are blank"
            GoTo Fini
        End If
        ' The lookup returns an index into the CustomerIDAR and CustomerFNAR arrays read below, or
        ' a negative value when no customer matches, in which case the lookup's own reason is
        ' appended to the failure text.
        If pOutInCustId = "" Then
            CountCI = GetCustomerNdx(pName, True, False, pOutInCustId, True, pOutInCustId, pOutSyncToken, Nothing, pOutReason)
        Else
            CountCI = GetCustomerNdx(pName, True, False, pOutInCustId, True, pOutInCustId, pOutSyncToken, Nothing, pOutReason)
        End If
        If CountCI < 0 Then
            pOutReason = "Customer not found " & pName & " " & pOutReason
            GoTo Fini
        End If
        ' The caller's id and name are replaced by the values held for the matched customer, and
        ' because pOutInCustId is ByRef the caller receives the resolved id.
        pOutInCustId = CustomerIDAR(CountCI)
        pName = CustomerFNAR(CountCI)

        pOutPaymentAdd.CustomerRef = New ReferenceType With {
            .name = pName,
            .Value = pOutInCustId
        }

        ' Only Nothing is skipped, so an empty pDocNum still sets PaymentRefNum to an empty
        ' string.
        If pDocNum IsNot Nothing Then pOutPaymentAdd.PaymentRefNum = pDocNum
        If aIsNotNil(pTxnDate) Then
            ' An unparsable date returns False directly, skipping the Fini log, and leaves the
            ' partly built payment in pOutPaymentAdd.
            If Not Date.TryParse(pTxnDate, MyTxnDate) Then
                pOutReason = "Invalid TxnDate " & pTxnDate
                pOutReason = "Invalid date " & pTxnDate
                Return False
            End If
            pOutPaymentAdd.TxnDate = MyTxnDate
            pOutPaymentAdd.TxnDateSpecified = True
        End If
        ' An explicit pPaymentMethodId is used as is; only when it is empty is the name queried,
        ' and the result counts only if exactly one method matches. Zero or several matches leave
        ' PaymentMethodRef unset without reporting a failure.
        If Not String.IsNullOrEmpty(pPaymentMethod) OrElse Not String.IsNullOrEmpty(pPaymentMethodId) Then
            Dim paymentMethodId As String = Nothing
            paymentMethodId = pPaymentMethodId
            Dim methodList As List(Of PaymentMethod) = Nothing

            If String.IsNullOrEmpty(paymentMethodId) Then
                methodList = QBAPIPaymentMethodQuery(pPaymentMethod, theContext, Nothing, "")
            End If

            If methodList IsNot Nothing AndAlso methodList.Count = 1 Then
                paymentMethodId = methodList(0).Id
            End If
            If Not String.IsNullOrEmpty(paymentMethodId) Then
                pOutPaymentAdd.PaymentMethodRef = New ReferenceType() With {.Value = paymentMethodId}
            End If
        End If
        ' Nothing compares equal to an empty string here, so the block runs only when a name or id
        ' was given. GetAccountNdx is called with account type value 1 and returns an index into
        ' AccountIDAR and AccountFNAR; a negative index ends the call with RetB still False.
        If pAccntRec <> "" OrElse pAccntAccRecId <> "" Then
            CountCI = GetAccountNdx(pAccntRec, False, pAccntAccRecId, True, "", CType(1, AccountTypeEnum), False, 0,
                                    True, pAccntAccRecId, "", Nothing, "true", pOutReason)
            If CountCI < 0 Then
                pOutReason = "Account Receivable account not found " & pAccntRec & " (" & pAccntAccRecId & ")"
                GoTo Fini
            End If
            pAccntAccRecId = AccountIDAR(CountCI)
            pAccntRec = AccountFNAR(CountCI)
            pOutPaymentAdd.ARAccountRef = New ReferenceType With {
                .name = pAccntRec,
                .Value = pAccntAccRecId
            }
        End If
        ' Same rule as the payment method: an explicit id is used as is, otherwise the name is
        ' queried and accepted only on a single match, and no match leaves DepositToAccountRef
        ' unset.
        If Not String.IsNullOrEmpty(pAccntDepositTo) OrElse Not String.IsNullOrEmpty(pAccntDepositToId) Then
            Dim tThisDepositAccountId As String = Nothing
            Dim tResponseList As List(Of Intuit.Ipp.Data.Account) = Nothing

            tThisDepositAccountId = pAccntDepositToId

            If String.IsNullOrEmpty(tThisDepositAccountId) Then
                tResponseList = QBAPIAccountQuerySub("", pAccntDepositTo, theContext, Nothing, Nothing, Nothing, Nothing, "", "", False, True, Nothing, "true", "")
            End If

            If tResponseList IsNot Nothing AndAlso tResponseList.Count = 1 Then
                tThisDepositAccountId = tResponseList(0).Id
            End If
            If Not String.IsNullOrEmpty(tThisDepositAccountId) Then
                pOutPaymentAdd.DepositToAccountRef = New ReferenceType() With {.Value = tThisDepositAccountId}
            End If
        End If
        If Not String.IsNullOrEmpty(pPrivateNote) Then
            pOutPaymentAdd.PrivateNote = pPrivateNote
        End If
        ' tAmt starts at zero, so a linked invoice line below gets Amount 0 when pTotalAmt is
        ' omitted. With a period decimal separator, pTotalAmt "125.50" parses to 125.50 and
        ' becomes both TotalAmt and the linked line's Amount; "abc" fails and ends the call with
        ' RetB False.
        Dim tAmt As Decimal = Nothing
        If Not String.IsNullOrEmpty(pTotalAmt) Then
            If Not Decimal.TryParse(pTotalAmt, tAmt) Then
                pOutReason = "Total Amt not numeric " & pTotalAmt
                GoTo Fini
            End If
            pOutPaymentAdd.TotalAmt = tAmt
            pOutPaymentAdd.TotalAmtSpecified = True
        End If
        ' newLine is attached to the payment only when pPayingId is given; otherwise the payment
        ' is built with no lines.
        newLine = New Intuit.Ipp.Data.Line()
        Dim newPayment As Intuit.Ipp.Data.SalesItemLineDetail
        newPayment = New Intuit.Ipp.Data.SalesItemLineDetail()

        ' A non-empty pPayingId produces one line that applies the whole amount to that
        ' transaction, always typed as Invoice, and the payment's Line array is replaced rather
        ' than appended to.
        If Not String.IsNullOrEmpty(pPayingId) Then
            Dim lTDR As List(Of LinkedTxn) = New List(Of LinkedTxn)
            Dim ITR0 As LinkedTxn = Nothing
            ITR0 = New LinkedTxn()
            ITR0.TxnId = pPayingId
            ITR0.TxnType = "Invoice"
            lTDR.Add(ITR0)
            Dim lITR As List(Of Intuit.Ipp.Data.Line) = New List(Of Intuit.Ipp.Data.Line)
            newLine.LinkedTxn = New Intuit.Ipp.Data.LinkedTxn() {ITR0}
            newLine.Amount = tAmt
            newLine.AmountSpecified = True
            lITR.Add(newLine)
            pOutPaymentAdd.Line = lITR.ToArray()
        End If
        ' Neither flag returns True at once, without the exit log; pDoLineTest alone marks success
        ' and goes to Fini so the result is logged; only pDoQBReq reaches the service call below.
        If Not pDoLineTest AndAlso Not pDoQBReq Then
            Return True
        End If
        If Not pDoQBReq Then
            RetB = True
            GoTo Fini
        End If
        ' A returned object means success and supplies the new Id and SyncToken; an exception
        ' thrown by the service is caught by the On Error handler at L2.
        pOutPaymentRet = TheDataService.Add(Of Intuit.Ipp.Data.Payment)(pOutPaymentAdd)

        RetB = (pOutPaymentRet IsNot Nothing)
        If RetB Then
            pOutReason = "pOutPaymentAdd created OK "
            pOutId = pOutPaymentRet.Id
            pOutSyncToken = pOutPaymentRet.SyncToken

        Else
            pOutReason = "pOutPaymentAdd could not be created "
            pOutReason = "AB API Receive Payment Failed "
        End If
' Normal exit for both success and handled failures: the result and pOutReason are written to the
' debug log and RetB is returned.
Fini:
        RS = "AB API Payment Add Sub Exit " & RetB & " " & pOutReason
        fnDebug(RS, 5, False, True, True, False, False)

        Return RetB
' Copies the error number and description into the shared Ern and Erd and into pOutReason.
L2:
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "abapi Payment Add Sub Err=" & Ern & " " & Erd

        ' When MyTesting is on, Stop breaks into the debugger and L decides how to continue: 0
        ' retries the failing statement, 1 skips it, 2 jumps to Fini. L is set to 0 first, so
        ' unless it is changed in the debugger the statement is retried.
        If MyTesting Then
            L = 0
            Stop
            Dim E05 As Object = Err()
            Select Case L
                Case 0
                    'debugger - resume still on error
                    Resume
                Case 1
                    'ignore
                    Resume Next
                Case 2
                    'goto fini
                    Resume Fini
            End Select
        End If

        ' Outside testing the call resumes at Fini, which logs and returns False unless RetB was
        ' already True.
        Resume Fini
    End Function
    ''' <summary>
    ''' Appends one payment Line to plineAR and returns True when it was added. The list is ByRef,
    ''' so when pClear is set or the list is Nothing a new list replaces the caller's. pAmt is
    ''' required: a value that does not parse as a Decimal, including Nothing or an empty string,
    ''' fails with "Invalid Amt" and nothing is appended.
    ''' </summary>
    Public Shared Function QBAPIPaymentLineAddSub(ByRef plineAR As List(Of Intuit.Ipp.Data.Line), Optional pItemName As String = "", Optional pDesc As String = Nothing, Optional pAmt As String = Nothing, Optional pAdd2TotalAmt As String = "", Optional pClear As Boolean = False, Optional pAllowBlankRefNO As Boolean = False, Optional pAllowDups As Boolean = True, Optional pPayingNo As String = "", Optional pPayingId As String = "", Optional pPayingType As String = "Invoice", Optional ByRef pOutReason As String = "") As Boolean
        Dim RetCode As Integer = 0
        Dim tName As String
        Dim tDesc As String
        Dim tAmt As Decimal
        Dim tAdd2TotalAmt As Decimal
        Dim myService As ServiceContext
        Dim TheDataService As DataService
        Dim RetB As Boolean
        Dim itemLine As Intuit.Ipp.Data.Line
        Dim RS As String
        Dim tRealId As String = ""
        Dim newPayment As Intuit.Ipp.Data.PaymentLineDetail
        RetB = False
        RS = ""

        tName = ""
        tDesc = ""
        myService = Nothing
        TheDataService = Nothing
        tRealId = ""
        On Error GoTo L2
        pOutReason = ""
        ' In a web app the realm id comes from the REST profile and is passed to QBAPIHouseKeeper
        ' in the second argument position below.
        If ThisIsAWebApp Then
            tRealId = GetMyRestProfile.RealmId
        End If

        ' theContext is set up only when it is Nothing, and a failure goes to Fini and returns
        ' False; the TheDataService filled here is the local variable declared above.
        If theContext Is Nothing Then
            Dim lRealmId As String = ""
            Dim lAccessTokenSecret As String = ""
            Dim lConsumerKey As String = ""
            Dim lConsumerSecret As String = ""

            If Not QBAPIHouseKeeper(lRealmId, tRealId, lAccessTokenSecret, lConsumerKey, lConsumerSecret, theContext, TheDataService, False, Nothing, pOutReason) Then
                GoTo Fini
            End If
        End If

        If pClear OrElse plineAR Is Nothing Then
            Dim RS0 As String = "pLinear was nothing - creating now "
            fnDebug(RS0, 5, False, True, True, False, False)
            plineAR = New List(Of Intuit.Ipp.Data.Line)
        End If
        tAdd2TotalAmt = 0
        tAmt = 0
        Dim tTotalAmt As Decimal = 0
        itemLine = New Intuit.Ipp.Data.Line()
        newPayment = New Intuit.Ipp.Data.PaymentLineDetail()

        If Not String.IsNullOrEmpty(pDesc) Then
            itemLine.Description = pDesc
        End If
        ' Example: pAmt "40" sets Amount to 40; "forty" sets RetCode 2 and leaves plineAR without
        ' a new line.
        If Decimal.TryParse(pAmt, tAmt) Then
            itemLine.Amount = tAmt
            itemLine.AmountSpecified = True
        Else
            RetCode = 2
            pOutReason = "Invalid Amt " & pAmt
            GoTo Fini
        End If

        ' With pPayingId the line is linked to that transaction id under pPayingType, which
        ' defaults to Invoice; without it the line carries no link.
        If Not String.IsNullOrEmpty(pPayingId) Then
            Dim lTDR As List(Of LinkedTxn) = New List(Of LinkedTxn)
            Dim ITR0 As LinkedTxn = Nothing
            ITR0 = New LinkedTxn()
            ITR0.TxnId = pPayingId
            ITR0.TxnType = pPayingType
            lTDR.Add(ITR0)
            Dim lITR As List(Of Intuit.Ipp.Data.Line) = New List(Of Intuit.Ipp.Data.Line)
            itemLine.LinkedTxn = New Intuit.Ipp.Data.LinkedTxn() {ITR0}
            lITR.Add(itemLine)
        End If

        ' Each successful call appends exactly one line to the end of the list.
        plineAR.Add(itemLine)

        tTotalAmt = 0

        If pAdd2TotalAmt <> "" Then
        End If
        RetB = True
Fini:

        RS = "AB API Add Payment Line Exit " & RetB & " " & pOutReason
        fnDebug(RS, 5, False, True, True, False, False)
        Return RetB
L2:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "AB API Add Payment Line Err=" & Ern & " " & Erd
        ' qbErrNotInVer and Visual Basic error 438, raised when an object lacks the called member,
        ' are passed over with Resume Next so the next statement runs.
        If Ern = qbErrNotInVer Or Ern = 438 Then
            If MyTesting Then Stop
            Resume Next
        End If

        ' In testing, L = 0 retries the failing statement, 1 returns False at once, and 2 skips
        ' the statement.
        If MyTesting Then
            L = 0
            Stop
            Select Case L
                Case 0
                    'debugger - resume still on error
                    Resume
                Case 1
                    Return False
                Case 2
                    'ignore
                    Resume Next
            End Select
        End If

        ' Outside testing the message goes into pOutReason and is shown through
        ' DoErrorsNoReturnStd; CommonStubNew.RetB is then compared with Cancel, which only sets a
        ' status text before the call resumes at Fini and returns RetB.
        Msg = "Unable to complete Payment Line Add " & vbCrLf &
                            Msg

        pOutReason = Msg

        pOutReason = Msg

        DoErrorsNoReturnStd(Msg, "ERROR",
                              "Hit YES to continue, NO to terminate, Cancel to STOP process",
                              3, 7, False, False, True, 1, True, Nothing)

        If CommonStubNew.RetB = MsgBoxResult.Cancel Then 'abort
            formMainlblMsgText = "Operation aborted (ILA38)"
        End If
        Resume Fini
    End Function

    ''' <summary>
    ''' The body is empty, so every call returns False and leaves its ByRef arguments as they were
    ''' passed.
    ''' </summary>
    Public Shared Function QBAPIPaymentLineAddSubX(ByRef pOutInCustId As String, ByVal pLineAR As List(Of Intuit.Ipp.Data.Line),
                                              Optional pName As String = "",
                                              Optional pTxnDate As String = Nothing,
                                              Optional pDocNum As String = Nothing,
                                              Optional pDoLineTest As Boolean = False,
                                              Optional pPrivateNote As String = Nothing,
                                              Optional pCustomerMemo As String = Nothing,
                                              Optional pBillAddrAR As String() = Nothing,
                                              Optional pShipAddrAR As String() = Nothing,
                                              Optional pClass As String = Nothing,
                                              Optional pShipMethod As String = Nothing,
                                              Optional pShipDate As String = Nothing,
                                              Optional pPrintStatus As String = Nothing,
                                              Optional pDesc As String = "",
                                              Optional pAccntRec As String = Nothing,
                                              Optional pAccntAccRecId As String = Nothing,
                                              Optional pAutoDoc As Boolean = False,
                                              Optional pEmailAddr As String = Nothing,
                                              Optional pUseEmailByDefault As Boolean = True,
                                              Optional pDepartment As String = Nothing,
                                              Optional pDepartmentID As String = Nothing,
                                              Optional pTotalAmt As String = Nothing,
                                              Optional pPaymentMethod As String = Nothing,
                                              Optional pPaymentMethodId As String = Nothing,
                                              Optional pAccntDepTo As String = Nothing,
                                              Optional pAccntDepToId As String = Nothing,
                                              Optional pPayingId As String = Nothing,
                                              Optional pPayingDocNum As String = Nothing,
                                              Optional pApplyTaxAfterDiscount As Boolean = False,
                                              Optional pDoQBReq As Boolean = False,
                                              Optional ByRef pOutId As String = "",
                                              Optional ByRef pOutSyncToken As String = "",
                                              Optional pAddLine As Boolean = True,
                                              Optional ByRef pOutPayment As Intuit.Ipp.Data.Payment = Nothing,
                                              Optional ByRef pOutReason As String = "") As Boolean
        'deprecated 20190208

    End Function

End Class
