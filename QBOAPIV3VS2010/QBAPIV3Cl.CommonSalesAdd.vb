' Fills in the header of a QuickBooks Online invoice or sales receipt from plain string arguments,
' turning names into ids through lookup helpers, and hands the filled object back by reference
' without sending it to the service. If the caller passes Nothing, a new object is created when
' pType is "I" or "SalesReceipt"; otherwise the caller's object is filled in place. The customer,
' tax, account, class, department, terms and payment-method blocks each run only when their inputs
' call for them, and most failed lookups jump to ExitSub with pOutReason saying why. Runtime
' errors go to LocalError, which reports the WhereAt marker set along the way. The shared
' theContext must exist, or be created by QBAPIHouseKeeper, before any query runs, and its Include
' list is reset on every call.
Option Explicit On
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.LinqExtender
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Security


Partial Public Class QBAPIV3Cl
#Const USEREQUEST = False 'for testing to use wircled Request values
    ''' <summary>
    ''' Returns True once the header is filled. pOutInCustId, pOutInAccntRecId and pLineAR are ByRef
    ''' and can come back changed, while pOutInPaymentMethodId and pOutInAccntDepositToId are ByVal,
    ''' so ids found for them stay local. pOutId and pOutSyncToken echo the Id and SyncToken the
    ''' object already carries.
    ''' </summary>
    Public Shared Function QBAPICommonSalesAddSub(ByVal pType As String, ByRef pOutInCommonSalesAddObj As Object, ByRef pOutInCustId As String, _
    Optional ByVal pName As String = Nothing, _
    Optional ByVal pTxnDate As String = Nothing, Optional ByVal pDocNum As String = Nothing, _
    Optional ByVal pDoLineTest As Boolean = False, Optional ByVal pPrivateNote As String = Nothing, _
    Optional ByVal pCustomerMemo As String = Nothing, Optional ByVal pBillAddrAR() As String = Nothing, _
    Optional ByVal pShipAddrAR() As String = Nothing, _
    Optional ByVal pClass As String = Nothing, Optional ByVal pClassId As String = Nothing, _
 Optional ByVal pPaymentMethod As String = Nothing, Optional ByVal pOutInPaymentMethodId As String = Nothing, _
    Optional ByVal pDueDate As String = Nothing, Optional ByVal pShipDate As String = Nothing, _
    Optional ByVal pShipMethod As String = Nothing, Optional ByRef pOutInShipMethodId As String = Nothing, _
    Optional ByVal pPrintStatus As String = Nothing, Optional ByVal pEmailStatus As String = Nothing, _
    Optional ByVal pAccntRec As String = Nothing, Optional ByRef pOutInAccntRecId As String = Nothing, _
    Optional ByVal pAccntDepositTo As String = "", Optional ByVal pOutInAccntDepositToId As String = "", _
    Optional ByVal pAutoDoc As Boolean = False, Optional ByVal pEmailAddr As String = Nothing, _
    Optional ByVal pUseEmailByDefault As Boolean = True, _
    Optional ByVal pDepartment As String = Nothing, Optional ByVal pDepartmentID As String = Nothing, Optional ByVal pDepartmentErrCausesErr As Boolean = True, _
    Optional ByVal pTerms As String = Nothing, Optional ByVal pTermsID As String = Nothing, _
    Optional ByVal pTaxCode As String = Nothing, Optional ByVal pTaxCodeID As String = Nothing, Optional ByVal pTaxAmt As Decimal = 0, Optional ByVal pTaxLetQBODo As Boolean = False, Optional ByVal pTaxIncludedStr As String = "", Optional ByVal pApplyTaxAfterDiscount As Boolean = False, Optional ByVal pDoTax As Boolean = True, _
    Optional ByVal pDiscountCode As String = Nothing, Optional ByVal pDiscountCodeID As String = Nothing, Optional ByVal pDiscountAmt As String = Nothing, _
    Optional ByVal pTemplate As String = "", Optional ByVal pTemplateListId As String = "", _
    Optional ByVal pPending As Object = Nothing, _
    Optional ByVal pAllowBlankRefNO As Boolean = False, _
    Optional ByVal pPONum As String = "", Optional ByVal pRep As String = "", _
    Optional ByVal pClearAddObj As Boolean = True, Optional ByRef pLineAR As List(Of Line) = Nothing, Optional ByVal pLinkedId As String = "", Optional ByVal pLinkedAmt As String = "", Optional ByVal pLinkedType As String = "", Optional ByRef pOutId As String = "", Optional ByRef pOutSyncToken As String = "", Optional ByVal pTrackingNum As String = "", Optional ByVal pAllowDupDocNum As Boolean = False, Optional ByVal pIncludeQueryParam As List(Of String) = Nothing, _
       Optional ByVal pAllowIPNPayment As Boolean = True, Optional ByVal pAllowACHPayment As Boolean = True, Optional ByVal pAllowOnlinePayment As Boolean = True, Optional ByVal pAllowCreditCardPayment As Boolean = True, _
       Optional ByVal pCFAR() As String = Nothing, _
       Optional ByRef pOutReason As String = "") As Boolean
        Dim lAccessToken, lAccessTokenSecret, lRealmId As String, lConsumerKey, lConsumerSecret As String

        ' Ndx is first the custom-field loop counter and later the department index.
        Dim Ndx As Integer = 0
        Dim RtnBool As Boolean = False
        Dim ServContext As ServiceContext = Nothing : Dim DService As DataService = Nothing
        Dim TxnDate As DateTime
        Dim CustObj As Customer
        Dim TermSQL As String = ""
        Dim TaxLnDetObj As TaxLineDetail
        Dim TxnTaxDetailObj As TxnTaxDetail
        Dim pObjType As String = ""
        DService = Nothing : ServContext = Nothing
#If Not USEREQUEST Then
        ' From here on every runtime error jumps to LocalError, which turns it into a logged
        ' return with the message in pOutReason.
        On Error GoTo LocalError
#End If

        ' Logs the tax inputs on entry; the log line at ExitSub records the outcome.
        fnDebug("AB API Common Sales Add Sub Entered DoTax=" & pDoTax & " TaxAmt=" & pTaxAmt & " TaxCode=" & pTaxCode & " TaxCodeId=" & pTaxCodeID & " TaxIncl=" & pTaxIncludedStr & " pTaxLetQBODo" & pTaxLetQBODo)

        lRealmId = "" : lAccessToken = "" : lAccessTokenSecret = "" : lConsumerKey = "" : lConsumerSecret = ""
        pOutReason = "" : pOutId = "" : pOutSyncToken = ""
        ' pLineAR is always handed back empty: a new list when the caller passed Nothing,
        ' otherwise the caller's list cleared.
        If pLineAR Is Nothing Then
            pLineAR = New List(Of Line)
        Else
            pLineAR.Clear()
        End If
        ' When the caller supplies an object, that object sets the type if pType is blank.
        ' Otherwise pType picks which new object to create, and any other value leaves it Nothing,
        ' so the next check fails.
        If Not pOutInCommonSalesAddObj Is Nothing Then '18-2-11
            pObjType = GetIppObjType(pOutInCommonSalesAddObj.ToString)
            If pType = "" Then
                pType = pObjType
            End If
        Else
            Select Case pType
                Case "I"
                    pOutInCommonSalesAddObj = New Invoice
                Case "SalesReceipt"
                    pOutInCommonSalesAddObj = New SalesReceipt
            End Select
            If Not pOutInCommonSalesAddObj Is Nothing Then pObjType = GetIppObjType(pOutInCommonSalesAddObj.ToString)
        End If
        If pOutInCommonSalesAddObj Is Nothing Then
            pOutReason = "Command Sales Add obj is nothing type=" & pType
        Else
            pType = GetIppObjType(pOutInCommonSalesAddObj)
            If pClearAddObj Then
                ' This name-or-id check applies only when pClearAddObj is set, and sales receipts
                ' are exempt from it.
                If pName = "" AndAlso pOutInCustId = "" AndAlso pType <> "SalesReceipt" Then
                    pOutReason = "Name and ID are blank"
                    GoTo ExitSub
                End If
            End If

            ' theContext is shared across calls and is created here only once. A QBAPIHouseKeeper
            ' failure returns False at once, so the exit log line does not run.
            If theContext Is Nothing Then
                If Not QBAPIHouseKeeper(lRealmId, lAccessToken, lAccessTokenSecret, lConsumerKey, lConsumerSecret, theContext, DService, False, Nothing, pOutReason) Then Return False
            End If
            ServContext = theContext

            Dim TaxCodeQuery As New QueryService(Of TaxCode)(theContext)
            Dim txcQuery As TaxCode = Nothing
            Dim DeptId As String
            DeptId = Nothing : pOutReason = ""

            ' Repeats the customer check whatever pClearAddObj is, and returns directly instead of
            ' going through ExitSub.
            If String.IsNullOrEmpty(pOutInCustId) AndAlso String.IsNullOrEmpty(pName) AndAlso pType <> "SalesReceipt" Then
                pOutReason = "pOutInCommonSalesAddObj Customer is missing "
                Return RtnBool
            End If

            'Customer
            If pAllowDupDocNum OrElse Not pIncludeQueryParam Is Nothing Then
                ' Because theContext is shared, its Include list is set on every call. With no
                ' list passed, a fresh list holds only allowduplicatedocnum. A passed list is
                ' copied, so adding the flag never changes the caller's list. With neither,
                ' Include becomes Nothing so an earlier call's flags don't carry over.
                If pIncludeQueryParam Is Nothing Then
                    pIncludeQueryParam = New List(Of String)
                    pIncludeQueryParam.Add("allowduplicatedocnum")
                    theContext.Include = pIncludeQueryParam
                Else
                    theContext.Include = New List(Of String)(pIncludeQueryParam)
                    If pAllowDupDocNum AndAlso Not theContext.Include.Contains("allowduplicatedocnum") Then theContext.Include.Add("allowduplicatedocnum")
                End If
            Else
                theContext.Include = Nothing
            End If
            Dim CustomerAR As List(Of Customer)
            CustObj = Nothing
            ' An explicit id wins. Only when it is blank is the customer looked up by name, and
            ' the first match's id is returned through pOutInCustId. CustomerRef.name is always
            ' pName, which is blank when only an id was given.
            If pName <> "" OrElse pOutInCustId <> "" Then
                If String.IsNullOrEmpty(pOutInCustId) = True Then
                    CustomerAR = QBAPICustomerQuerySub(pName, Nothing, Nothing)
                    If aIsNothingOrEmpty(CustomerAR) Then
                        pOutReason = "Customer Name was not found in QuickBooks " & pName
                        frmMain_lblMsg_Text = pOutReason
                        GoTo ExitSub
                    End If
                    CustObj = CustomerAR.Item(0)
                    pOutInCustId = CustObj.Id
                End If
                pOutInCommonSalesAddObj.CustomerRef = New ReferenceType
                pOutInCommonSalesAddObj.CustomerRef.name = pName
                pOutInCommonSalesAddObj.CustomerRef.Value = pOutInCustId
            End If

            ' A Nothing doc number leaves DocNumber untouched, while an empty string overwrites
            ' it.
            If Not pDocNum Is Nothing Then
                pOutInCommonSalesAddObj.DocNumber = pDocNum
            End If
            If pTxnDate <> "" Then
                ' IsDate is checked before Date.Parse, so bad text ends the call with a message
                ' instead of a runtime error; the message is also copied to frmMain_lblMsg_Text.
                If Not IsDate(pTxnDate) Then
                    pOutReason = "Invalid TxnDate " & pTxnDate
                    frmMain_lblMsg_Text = pOutReason '15-11-11
                    GoTo ExitSub
                End If

                pOutInCommonSalesAddObj.TxnDate = Date.Parse(pTxnDate)
                pOutInCommonSalesAddObj.TxnDateSpecified = True
            End If
            If pDueDate <> "" Then
                If Not IsDate(pDueDate) Then
                    pOutReason = "Invalid DueDate " & pDueDate
                    frmMain_lblMsg_Text = pOutReason '15-11-11
                    GoTo ExitSub
                End If

                pOutInCommonSalesAddObj.DueDate = Date.Parse(pDueDate)
                pOutInCommonSalesAddObj.DueDateSpecified = True
            End If
            ' BillEmail is always replaced, so an address already on a reused object is lost
            ' unless pEmailAddr or the customer supplies one. A blank pEmailAddr falls back to the
            ' customer's email, and that lookup is handed pOutReason.
            pOutInCommonSalesAddObj.BillEmail = New EmailAddress
            If pEmailAddr = "" Then
                pEmailAddr = GetEmailFromCustomerId(pOutInCustId, pOutReason)
            End If
            If pEmailAddr <> "" Then
                pOutInCommonSalesAddObj.BillEmail.Address = pEmailAddr
            End If
            TxnTaxDetailObj = New TxnTaxDetail
            ' Tax-inclusive pricing is set only outside the US, and only when pTaxIncludedStr is
            ' non-blank and CBool turns it into True, for example "True" or "1". Text that CBool
            ' cannot convert raises an error that is handled at LocalError.
            If QBCountry <> "US" AndAlso pTaxIncludedStr <> "" AndAlso CBool(pTaxIncludedStr) Then
                pOutInCommonSalesAddObj.GlobalTaxCalculation = GlobalTaxCalculationEnum.TaxInclusive
                pOutInCommonSalesAddObj.GlobalTaxCalculationSpecified = True
            Else
                Ndx = Ndx
            End If
            TaxLnDetObj = New TaxLineDetail

            ' Tax detail is requested when there is an amount, when pDoTax is set, or when the
            ' company is outside the US. For example, a US call with pDoTax False and pTaxAmt 0
            ' skips this block and only logs the three values.
            If pTaxAmt <> 0 OrElse pDoTax OrElse QBCountry <> "US" Then
                If pTaxCodeID <> "" Then
                    TxnTaxDetailObj = QBAPITaxLineAdd(pTaxCode, pTaxCodeID, "", pTaxAmt, pTaxLetQBODo, pOutReason)
                Else
                    TxnTaxDetailObj = QBAPITaxLineAdd(pTaxCode, pTaxCodeID, "", pTaxAmt, pTaxLetQBODo, pOutReason)
                End If
                ' The object's TxnTaxDetail changes only when the tax helper actually returns a
                ' detail.
                If Not TxnTaxDetailObj Is Nothing Then
                    L = 0 : If L = 0 Then pOutInCommonSalesAddObj.TxnTaxDetail = TxnTaxDetailObj
                End If
            Else
                fnDebug("AB API Common Sales Add Sub not  pTaxAmt <> 0 OrElse pDoTax OrElse QBCountry <> US Then " & pTaxAmt & "/" & pDoTax & "/" & QBCountry)
            End If
            ' An A/R account id is used as given. A name is looked up, the first match's id is
            ' returned through pOutInAccntRecId, and no match ends the call.
            If pAccntRec <> "" OrElse pOutInAccntRecId <> "" Then
                If pOutInAccntRecId = "" Then
                    Dim ARAccntAR As List(Of Account)
                    ARAccntAR = QBAPIAccountQuerySub("", pAccntRec, Nothing, Nothing, Nothing, Nothing, Nothing, pOutInAccntRecId, , , , Nothing, "true", pOutReason)
                    If aIsNothingOrEmpty(ARAccntAR) Then
                        pOutReason = "A/R Account not found " & pAccntRec
                        GoTo ExitSub
                    End If
                    pOutInAccntRecId = ARAccntAR(0).Id
                End If
                pOutInCommonSalesAddObj.ARAccountRef = New ReferenceType With {.Value = pOutInAccntRecId}
            End If

            ' Unlike the A/R account, an unmatched deposit-to name does not end the call:
            ' pOutReason records it, and DepositToAccountRef is still set with whatever
            ' pOutInAccntDepositToId holds.
            If pAccntDepositTo <> "" OrElse pOutInAccntDepositToId <> "" Then
                If pOutInAccntDepositToId = "" Then
                    Dim AccntAR As List(Of Account)
                    AccntAR = QBAPIAccountQuerySub("", pAccntDepositTo, Nothing, Nothing, Nothing, Nothing, Nothing, pOutInAccntDepositToId, , , , Nothing, "true", pOutReason)
                    If aIsNothingOrEmpty(AccntAR) Then
                        pOutReason = "Deposit to Account not found " & pAccntDepositTo
                    Else
                        pOutInAccntDepositToId = AccntAR(0).Id
                    End If
                End If
                pOutInCommonSalesAddObj.DepositToAccountRef = New ReferenceType With {.Value = pOutInAccntDepositToId}
            End If

            If Not String.IsNullOrEmpty(pPrivateNote) Then
                pOutInCommonSalesAddObj.PrivateNote = pPrivateNote
            End If
            If Not String.IsNullOrEmpty(pCustomerMemo) Then
                pOutInCommonSalesAddObj.CustomerMemo = New MemoRef
                pOutInCommonSalesAddObj.CustomerMemo.Value = pCustomerMemo
            End If
            Dim CustField As Intuit.Ipp.Data.CustomField
            ' Each pCFAR entry is either name, Tab, value, or just a value, and its position gives
            ' the DefinitionId. For {"Color" & vbTab & "Red", "", "Blue"}, slot 0 becomes
            ' definition 1 named Color with value Red, slot 1 stays Nothing, and slot 2 becomes
            ' definition 3 holding Blue. Blank entries keep their slot in the array.
            If Not pCFAR Is Nothing AndAlso pCFAR.Length > 0 Then
                Dim ColCF As New List(Of CustomField)
                Dim Customfields() As Intuit.Ipp.Data.CustomField = Nothing
                ReDim Customfields(pCFAR.Length - 1)
                For Ndx = 0 To pCFAR.Length - 1
                    CustField = New CustomField
                    If pCFAR(Ndx) <> "" Then
                        Dim NameValuePair() As String = pCFAR(Ndx).Split(vbTab) '19-7-11
                        If NameValuePair.Length >= 2 Then
                            CustField.DefinitionId = Ndx + 1
                            CustField.Name = NameValuePair(0)
                            CustField.AnyIntuitObject = NameValuePair(1)
                            CustField.Type = Intuit.Ipp.Data.CustomFieldTypeEnum.StringType
                            ColCF.Add(CustField)
                            Customfields(Ndx) = CustField
                        ElseIf NameValuePair.Length = 1 Then
                            CustField.DefinitionId = Ndx + 1
                            CustField.AnyIntuitObject = NameValuePair(0)
                            CustField.Type = Intuit.Ipp.Data.CustomFieldTypeEnum.StringType
                            ColCF.Add(CustField)
                            Customfields(Ndx) = CustField
                        End If
                    End If
                Next
                If Not Customfields Is Nothing AndAlso Customfields.Count > 0 Then
                    pOutInCommonSalesAddObj.CustomField = Customfields ' 6-7-11
                End If
            End If

            'Class
            Dim ClassId As String
            ' An explicit class id is used as is. Otherwise the class name is looked up, the first
            ' match wins, and no match ends the call.
            ClassId = pClassId
            If Not String.IsNullOrEmpty(pClass) OrElse Not String.IsNullOrEmpty(pClassId) Then
                If String.IsNullOrEmpty(pClassId) Then
                    Dim ClassAR As List(Of [Class])
                    ClassAR = QBAPIClassQuerySub(pClass, Nothing, Nothing, "", Nothing, Nothing, Nothing, "")
                    If Not ClassAR Is Nothing AndAlso ClassAR.Count > 0 Then
                        ClassId = ClassAR(0).Id
                    Else
                        pOutReason = "Class not found " & pClass
                        GoTo ExitSub
                    End If
                End If
            End If
            If Not ClassId Is Nothing Then
                pOutInCommonSalesAddObj.ClassRef = New ReferenceType
                pOutInCommonSalesAddObj.ClassRef.Value = ClassId
            End If
            ' The ship method text goes into both the name and the value of the reference; no
            ' lookup is made.
            If Not String.IsNullOrEmpty(pShipMethod) Then
                pOutInCommonSalesAddObj.ShipMethodRef = New ReferenceType
                pOutInCommonSalesAddObj.ShipMethodRef.name = pShipMethod
                pOutInCommonSalesAddObj.ShipMethodRef.value = pShipMethod '19-8-11
            End If
            If aIsNotNil(pShipDate) Then
                ' TxnDate is reused as the parse target here. TryParse rejects bad text without
                ' raising an error, so the call ends with a message.
                If Not DateTime.TryParse(pShipDate, TxnDate) Then
                    pOutReason = "Invalid Ship Date " & pShipDate
                    pOutReason = "Invalid ShipDate " & pShipDate
                    GoTo ExitSub
                End If
                pOutInCommonSalesAddObj.ShipDate = TxnDate
                pOutInCommonSalesAddObj.ShipDateSpecified = True
            End If
            'Bill Address
            WhereAt = "Do pOutInCommonSalesAddObj Bill addr"
            ' WhereAt names the step, so an error while building an address is reported by
            ' LocalError with this text.
            If pBillAddrAR Is Nothing = False Then
                pOutInCommonSalesAddObj.BillAddr = DoCommonAddr(pBillAddrAR)
            End If
            'Ship Address
            WhereAt = "Do pOutInCommonSalesAddObj Ship addr"
            If pShipAddrAR Is Nothing = False Then
                pOutInCommonSalesAddObj.ShipAddr = DoCommonAddr(pShipAddrAR)
            End If
            'Department ID
            If Not String.IsNullOrEmpty(pDepartment) OrElse Not String.IsNullOrEmpty(pDepartmentID) Then
                ' When both name and id are given, they are used without a lookup. Otherwise
                ' GetDepartmentNdx returns an index into DepartmentIDAR and DepartmentFNAR. A
                ' negative index means no match, which ends the call, or, with
                ' pDepartmentErrCausesErr False, skips the department and goes on at SkipDept.
                If pDepartment <> "" AndAlso pDepartmentID <> "" Then
                    Ndx = Ndx
                Else
                    Ndx = GetDepartmentNdx(pDepartment, pDepartmentID, False, True, pOutReason)
                End If
                If pDepartment = "" OrElse pDepartmentID = "" Then
                    If Ndx < 0 Then
                        pOutReason = "Department/Location not found " & pDepartment
                        If pDepartmentErrCausesErr Then
                            GoTo ExitSub
                        Else
                            GoTo SkipDept
                        End If
                    End If
                End If
                ' Fills in whichever of name or id was missing from the matched index, so the
                ' reference carries both.
                If pDepartment = "" OrElse pDepartmentID = "" Then
                    pDepartmentID = DepartmentIDAR(Ndx)
                    pDepartment = DepartmentFNAR(Ndx)
                End If
                If Not String.IsNullOrEmpty(pDepartmentID) Then
                    pOutInCommonSalesAddObj.DepartmentRef = New ReferenceType With {.name = pDepartment, .Value = pDepartmentID} ' 18-8-10  
                End If
            End If
SkipDept:
            'Terms
            Dim TermsRefID As String = Nothing
            If Not String.IsNullOrEmpty(pTerms) OrElse Not String.IsNullOrEmpty(pTermsID) Then
                TermsRefID = pTermsID
                If String.IsNullOrEmpty(TermsRefID) Then
                    ' The name is put in single quotes, with any quote inside it escaped by a
                    ' backslash, and the query is limited to one result. WhereAt is set first, so
                    ' an error in the query or in reading the Id is reported as terms not found.
                    TermSQL = "SELECT * FROM Term WHERE Name = '" & Replace(pTerms, "'", "\'") & "' MaxResults 1"
                    Dim TermQuery As New QueryService(Of Term)(theContext)
                    WhereAt = "Terms Not Found " & pTerms
                    Dim TermObj As Term = TermQuery.ExecuteIdsQuery(TermSQL).FirstOrDefault()
                    WhereAt = "Terms Found"
                    TermsRefID = TermObj.Id
                End If
                If Not String.IsNullOrEmpty(TermsRefID) Then
                    pOutInCommonSalesAddObj.SalesTermRef = New ReferenceType
                    pOutInCommonSalesAddObj.SalesTermRef.Value = TermsRefID
                End If
            End If
            ' A given payment method id is used without a name. A name lookup fills in both the id
            ' and the matched name, and no match ends the call.
            If pPaymentMethod <> "" OrElse pOutInPaymentMethodId <> "" Then
                If pOutInPaymentMethodId = "" Then
                    Dim PayMethAR As List(Of PaymentMethod)
                    PayMethAR = QBAPIPaymentMethodQuery(pPaymentMethod, Nothing, pOutInPaymentMethodId, pOutReason)
                    If aIsNothingOrEmpty(PayMethAR) Then
                        pOutReason = "Payment method not found " & pPaymentMethod
                        GoTo ExitSub
                    End If
                    pOutInPaymentMethodId = PayMethAR(0).Id ' 18-11-11
                    pOutInCommonSalesAddObj.PaymentMethodRef = New ReferenceType With {.Value = pOutInPaymentMethodId, .name = PayMethAR(0).Name}
                Else
                    pOutInCommonSalesAddObj.PaymentMethodRef = New ReferenceType With {.Value = pOutInPaymentMethodId}
                End If
            End If
            QBSetVal(pOutInCommonSalesAddObj.TrackingNum, pTrackingNum, False, False, False, True, False, "")
            QBSetVal(pOutInCommonSalesAddObj.PONumber, pPONum, False, False, False, True, False, "")
            ' Online payment options are set only on invoices, each with its Specified flag so the
            ' SDK serialises the value even when it is False.
            If pObjType = "Invoice" Then ' 1-6-12
                pOutInCommonSalesAddObj.AllowIPNPayment = pAllowIPNPayment
                pOutInCommonSalesAddObj.AllowIPNPaymentSpecified = True
                pOutInCommonSalesAddObj.AllowOnlineACHPayment = pAllowACHPayment
                pOutInCommonSalesAddObj.AllowOnlineACHPaymentSpecified = True
                pOutInCommonSalesAddObj.AllowOnlinePayment = pAllowOnlinePayment
                pOutInCommonSalesAddObj.AllowOnlinePaymentSpecified = True
                pOutInCommonSalesAddObj.AllowOnlineCreditCardPayment = pAllowCreditCardPayment
                pOutInCommonSalesAddObj.AllowOnlineCreditCardPaymentSpecified = True
            End If
            ' Success is set only after every block has run. The out id and sync token copy
            ' whatever the object already carries.
            RtnBool = True
            pOutId = pOutInCommonSalesAddObj.id
            pOutSyncToken = pOutInCommonSalesAddObj.synctoken
        End If
ExitSub:
        ' Every exit except the two direct Returns passes through here and logs the outcome,
        ' reason, type and id.
        fnDebug("AB API Common Sales Add Sub Exit " & RtnBool & " " & pOutReason & " type=" & pType & " Id=" & pOutId)
        Return RtnBool
LocalError:
        ' Records the error number, description and WhereAt marker in pOutReason. Under MyTesting
        ' it breaks into the debugger, and L chooses between retrying the failing line (0) and
        ' skipping it (1); otherwise control resumes at ExitSub and returns RtnBool.
        Ern = Err.Number : Erd = Err.Description
        pOutReason = "AB API Common Sales Add Sub Err=" & Ern & " " & Erd & " Where=" & WhereAt
        If MyTesting Then
            L = 0 : Stop : If L = 0 Then Resume
            If L = 1 Then Resume Next
        End If
        Resume ExitSub
    End Function
End Class
