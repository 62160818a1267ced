' Builds the parts of a QuickBooks Online bill payment: QBAPIBillPaymentAddSub fills a BillPayment
' header and QBAPIBillPaymentLineAddSub appends one Line to a list held by the caller. Neither
' calls the data service. Account, vendor and class names are resolved through GetAccountNdx,
' GetVendorNdx and GetClassNdx. Their returned indexes are read against shared arrays such as
' AccountIDAR, which AddToAccountArrayFromObj fills. Both methods rely on theContext, set up by
' QBAPIHouseKeeper while it is Nothing, and report through pOutReason with a debug log on the
' normal exit. Two enums define match-criterion and paid-status values with alias members.
Option Explicit On
Imports System.Web
Imports System.DateTime
Imports System.Runtime.InteropServices
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Security

Partial Public Class QBAPIV3Cl

    ''' <summary>
    ''' LikeCriteria shares the value of mcContains (1), and None and NotSet share mcNone (-4), so
    ''' each alias compares equal to its partner.
    ''' </summary>
    Public Enum ENMatchCriterion
        mcStartsWith = 0
        mcContains = 1
        mcEndsWith = 2
        LikeCriteria = mcContains
        mcNone = -4
        None = mcNone
        NotSet = mcNone
    End Enum

    ''' <summary>
    ''' All is another name for psAll (0).
    ''' </summary>
    Public Enum enPaidStatus
        psAll = 0
        psPaidOnly = 1
        psNotPaidOnly = 2
        All = psAll
    End Enum


    ''' <summary>
    ''' The header is filled in place. The bank account, AP account and vendor are each looked up
    ''' only when their Id argument is empty, and resolved account Ids flow back through the ByRef
    ''' pOutIn arguments. pPrintStatus -1 means no print status was given.
    ''' </summary>
    Public Shared Function QBAPIBillPaymentAddSub( _
       ByRef pOutBillPayment As BillPayment, _
       pPayType As BillPaymentTypeEnum, _
       Optional pAmtStr As String = "", _
       Optional pVendor As String = Nothing, _
       Optional pVendorId As String = Nothing, _
       Optional pAccntBank As String = Nothing, _
       Optional ByRef pOutInAccntBankID As String = Nothing, _
       Optional pAccntAccPay As String = Nothing, _
       Optional ByRef pOutInAccntAccPayID As String = Nothing, _
       Optional pDepartment As String = Nothing, _
       Optional pDepartmentId As String = Nothing, _
       Optional pTxnDate As String = Nothing, _
       Optional pDocNum As String = Nothing, _
       Optional pDoLineTest As Boolean = False, _
       Optional pPrivateNote As String = Nothing, _
       Optional pClass As String = Nothing, _
       Optional ByRef pOutInClassID As String = Nothing, _
       Optional pAddrAR() As String = Nothing, _
       Optional pSparse As Boolean = Nothing, _
       Optional pAllowDupDocNum As Boolean = Nothing, _
       Optional pIncludeQueryParam As List(Of String) = Nothing, _
       Optional pPrintStatus As PrintStatusEnum = -1, _
       Optional ByRef pOutReason As String = "") As Boolean
        Dim JustInCase As Integer
        Dim iNdx As Integer = 0
        Dim lRealmId As String
        Dim buf As String = ""
        Dim aNdx As Integer
        Dim MyDataService As DataService = Nothing
        Dim lAccessToken As String
        Dim lAccessTokenSecret As String
        Dim lConsumerKey As String
        Dim lConsumerSecret As String
        Dim wTxnDate As DateTime

        pOutReason = ""

        lRealmId = ""
        lAccessToken = ""
        lAccessTokenSecret = ""
        lConsumerKey = ""
        lConsumerSecret = ""

        On Error GoTo Whoa

        ' A BillPayment passed in is reused and only overwritten field by field; Nothing gets a
        ' fresh object.
        If pOutBillPayment Is Nothing Then pOutBillPayment = New Intuit.Ipp.Data.BillPayment
        ' Failure here leaves through Exit Function with False, which skips the exit log.
        If (theContext Is Nothing) Then
            If Not QBAPIHouseKeeper(lRealmId, lAccessToken, lAccessTokenSecret, lConsumerKey, lConsumerSecret, theContext, MyDataService,
            False, Nothing, pOutReason) = True Then
                pOutReason = " Initialization failed "
                Exit Function
            End If
        End If

        If pVendor = "" AndAlso pVendorId = "" Then
            pOutReason = "Vendor Missing "
            GoTo NormalExit
        End If

        ' Include is kept on the shared context between calls. With only pAllowDupDocNum, a list
        ' holding just the flag replaces Include unless it already contains the flag, so any other
        ' entries are dropped in that case. A given list is copied and the flag added. With
        ' neither, only the flag is removed, e.g. {"x","allowduplicatedocnum"} becomes {"x"}, and
        ' {"allowduplicatedocnum"} alone is cleared.
        If pAllowDupDocNum OrElse pIncludeQueryParam IsNot Nothing Then
            If pIncludeQueryParam Is Nothing Then
                If pAllowDupDocNum AndAlso pIncludeQueryParam Is Nothing AndAlso (theContext.Include Is Nothing OrElse Not theContext.Include.Contains("allowduplicatedocnum")) Then
                    pIncludeQueryParam = New List(Of String)
                    pIncludeQueryParam.Add("allowduplicatedocnum")
                    theContext.Include = pIncludeQueryParam
                End If
            Else
                theContext.Include = New List(Of String)(pIncludeQueryParam)
                If pAllowDupDocNum AndAlso Not theContext.Include.Contains("allowduplicatedocnum") Then theContext.Include.Add("allowduplicatedocnum")
            End If ' pIncludeQueryParam Is Nothing Then
        Else ' If pAllowDupDocNum OrElse pIncludeQueryParam IsNot Nothing Then
            If Not pAllowDupDocNum Then
                If theContext.Include IsNot Nothing Then
                    If theContext.Include.Contains("allowduplicatedocnum") Then
                        If theContext.Include.Count = 1 Then
                            theContext.Include.Clear()
                        Else
                            If theContext.Include.Count > 1 Then
                                JustInCase = theContext.Include.IndexOf("allowduplicatedocnum")
                                If JustInCase < 0 Then
                                    buf = "AB API BillPayment Add Sub - ******  Unable to clear allowduplicatedocnum " & JustInCase
                                    fnDebug(buf, 5, False, True, True, False, False)
                                Else
                                    theContext.Include.RemoveAt(JustInCase)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        Dim BpQS As QueryService(Of TaxCode) = New QueryService(Of TaxCode)(theContext)

        ' These two checks also use Exit Function, returning False with no exit log.
        If aIsNil(pAccntBank) AndAlso aIsNil(pOutInAccntBankID) Then
            pOutReason = "Bank Account is missing"
            Exit Function
        End If
        If aIsNil(pAccntAccPay) AndAlso aIsNil(pOutInAccntAccPayID) Then
            pOutReason = "Account is missing"
            Exit Function
        End If

        ' pSparse defaults to False, and sparseSpecified is always set, so the sparse flag is
        ' always marked as specified.
        pOutBillPayment.sparse = pSparse
        pOutBillPayment.sparseSpecified = True
        ' The returned index reads AccountIDAR and AccountFNAR, so the name in the reference
        ' becomes the stored full name. For slots filled by AddToAccountArrayFromObj, that name is
        ' upper-case.
        If pOutInAccntAccPayID = "" Then
            aNdx = GetAccountNdx(pAccntAccPay, False, pOutInAccntAccPayID, True, "", _
                CType(-3, Intuit.Ipp.Data.AccountTypeEnum), False, _
                CType(0, Intuit.Ipp.Data.AccountTypeEnum), True, pOutInAccntAccPayID, "", Nothing, "true", pOutReason)
            If aNdx < 0 Then
                pOutReason = "AP Account not found " & pAccntAccPay & " " & pOutReason
                GoTo NormalExit
            End If
            pOutInAccntAccPayID = AccountIDAR(aNdx)
            pAccntAccPay = AccountFNAR(aNdx)
        End If
        pOutBillPayment.APAccountRef = New ReferenceType With {.name = pAccntAccPay, .Value = pOutInAccntAccPayID}
        If pOutInAccntBankID = "" Then
            aNdx = GetAccountNdx(pAccntBank, False, pOutInAccntBankID, True, "", _
                CType(-3, Intuit.Ipp.Data.AccountTypeEnum), False, _
                CType(0, Intuit.Ipp.Data.AccountTypeEnum), True, pOutInAccntBankID, "", Nothing, "true", pOutReason)
            If aNdx < 0 Then
                pOutReason = "AP Account not found " & pAccntBank & " " & pOutReason
                GoTo NormalExit
            End If
            pOutInAccntBankID = AccountIDAR(aNdx)
            pAccntBank = AccountFNAR(aNdx)
        End If
        ' pVendorId is passed in two positions, and VendorRef takes its value as it stands after
        ' the call. Only the sign of the returned index is checked.
        If pVendorId = "" Then
            aNdx = GetVendorNdx(pVendor, False, True, pVendorId, pgmFCCRAVSStreet, Nothing, pVendorId, pOutReason)
            If aNdx < 0 Then
                pOutReason = "Vendor not found " & pVendor & " " & pOutReason
                GoTo NormalExit
            End If
        End If
        pOutBillPayment.VendorRef = New ReferenceType With {.name = pVendor, .Value = pVendorId}
        pOutBillPayment.PayType = pPayType
        pOutBillPayment.PayTypeSpecified = True
        ' An empty string leaves TotalAmt unspecified, while "250.00" sets 250.00.
        If pAmtStr <> "" Then
            If Not Decimal.TryParse(pAmtStr, pOutBillPayment.TotalAmt) Then
                pOutReason = "Amount is invalid  amt=" & pAmtStr
                GoTo NormalExit
            End If
            pOutBillPayment.TotalAmtSpecified = True
        End If

        ' Check gets a BillPaymentCheck with the bank account, the check number from pDocNum and
        ' an optional payee address. Every other pay type is built as a credit-card payment, whose
        ' CCAccountRef takes the bank account name and Id.
        If pPayType = BillPaymentTypeEnum.Check Then
            Dim BillPaymentCheck As BillPaymentCheck = New Intuit.Ipp.Data.BillPaymentCheck
            BillPaymentCheck.BankAccountRef = New ReferenceType With {.name = pAccntBank, .Value = pOutInAccntBankID}
            Dim CheckPayment As New CheckPayment
            CheckPayment.BankName = pAccntBank
            QBSetVal(CheckPayment.CheckNum, pDocNum, False, False, False, True, False, "")
            BillPaymentCheck.CheckDetail = CheckPayment
            ' The default -1 leaves the print status unspecified.
            If pPrintStatus > -1 Then
                BillPaymentCheck.PrintStatus = pPrintStatus
                BillPaymentCheck.PrintStatusSpecified = True
            Else
                BillPaymentCheck.PrintStatusSpecified = False
            End If

            ' Address array layout: elements 0 to 4 are street lines, 13 is the city, 14 the
            ' subdivision code, 15 the postal code and 16 the country code. The array therefore
            ' needs at least 17 elements; a shorter one raises an index error that goes to the
            ' handler.
            If pAddrAR IsNot Nothing Then
                iAD = 0
                BillPaymentCheck.PayeeAddr = New Intuit.Ipp.Data.PhysicalAddress
                BillPaymentCheck.PayeeAddr.Line1 = pAddrAR(iAD)
                iAD += 1
                BillPaymentCheck.PayeeAddr.Line2 = pAddrAR(iAD)
                iAD += 1
                BillPaymentCheck.PayeeAddr.Line3 = pAddrAR(iAD)
                iAD += 1
                BillPaymentCheck.PayeeAddr.Line4 = pAddrAR(iAD)
                iAD += 1
                BillPaymentCheck.PayeeAddr.Line5 = pAddrAR(iAD)
                iAD += 1
                BillPaymentCheck.PayeeAddr.City = pAddrAR(13)
                BillPaymentCheck.PayeeAddr.CountrySubDivisionCode = pAddrAR(14)
                BillPaymentCheck.PayeeAddr.CountryCode = pAddrAR(16)
                BillPaymentCheck.PayeeAddr.PostalCode = pAddrAR(15)
            End If

            pOutBillPayment.AnyIntuitObject = BillPaymentCheck
        Else ' credit card
            Dim BillPaymentCreditCard As BillPaymentCreditCard = New Intuit.Ipp.Data.BillPaymentCreditCard
            BillPaymentCreditCard.CCAccountRef = New ReferenceType With {.name = pAccntBank, .Value = pOutInAccntBankID}
            pOutBillPayment.AnyIntuitObject = BillPaymentCreditCard
        End If

        ' A bad date leaves through Exit Function with False, after the rest of the header has
        ' already been written into the ByRef object.
        If pTxnDate <> "" Then
            If Not DateTime.TryParse(pTxnDate, wTxnDate) Then
                pOutReason = "Invalid TxnDate " & pTxnDate
                Exit Function
            End If
            pOutBillPayment.TxnDate = wTxnDate
            pOutBillPayment.TxnDateSpecified = True
        End If
        QBSetVal(pOutBillPayment.PrivateNote, pPrivateNote, False, False, False, True, False, "")
        '=================================================================
        QBAPIBillPaymentAddSub = True


NormalExit:
        fnDebug("AB API BillPayment Add Sub Exit " & QBAPIBillPaymentAddSub & " " & pOutReason, 5, False, True, True, False, False)
        Exit Function
Whoa:
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "AB API BillPayment Add Sub Err= " & Ern & " " & Erd

        ' L is set to 0, so after the break Resume retries the failing statement. Here 1 returns
        ' False and 2 resumes at the next statement, the reverse of the array-loading handlers.
        If MyTesting Then
            L = 0
            Debugger.Break()
            If L = 0 Then Resume
            If L = 1 Then Return False
            If L = 2 Then Resume Next
        End If
        ' Outside testing, control returns to NormalExit and the function returns False with the
        ' error text logged.
        Resume NormalExit
    End Function

    ''' <summary>
    ''' Builds one Line and appends it to pLineAR, creating the list when it is Nothing. The line is
    ''' either a plain payment line with a PaymentLineDetail and an optional class, or, when
    ''' pLinkedLstTrns is given, a line linked to that transaction with no detail object.
    ''' pBillPayment is not read here.
    ''' </summary>
    Public Shared Function QBAPIBillPaymentLineAddSub(
        ByRef pBillPayment As BillPayment,
        ByRef pLineAR As List(Of Intuit.Ipp.Data.Line),
        pAmtDec As Decimal, _
        Optional pAccount As String = "", _
        Optional ByRef pOutInAccountID As String = Nothing, _
        Optional pMemo As String = Nothing, _
        Optional pCheckNo As String = Nothing, _
        Optional pClass As String = "", _
        Optional ByRef pOutInClassId As String = "", _
        Optional ByRef pLinkedLstTrns As Object = Nothing, _
        Optional ByRef pLinkedLstTrnsListOf As List(Of Object) = Nothing, _
        Optional ByRef pOutReason As String = "") As Boolean

        Dim JustInCase As Integer
        Dim iNdx As Integer = 0
        Dim Line As Intuit.Ipp.Data.Line
        Dim pTxnAct As Integer
        Dim lRealmId As String
        Dim buf As String = ""
        Dim BLPDetail As Intuit.Ipp.Data.PaymentLineDetail
        Dim AcctFlyFullyQualifiedName As String = ""
        Dim pTxnTyp As String = ""
        lRealmId = ""
        Dim pReadOnly As Boolean = False
        Dim MyDataService As DataService
        Dim MyContext As ServiceContext
        Dim lAccessToken As String = ""
        Dim lAccessTokenSecret As String = ""
        Dim lConsumerKey As String = ""
        Dim pOutLoc As String = ""
        Dim lConsumerSecret As String = ""
        MyDataService = Nothing
        MyContext = Nothing
        Dim LinkedTxn As LinkedTxn

        On Error GoTo Whoa

        pOutReason = ""
        fnDebug("AB API BillPayment Line Add Sub Entered amt=" & pAmtDec & " Accnt=" & pAccount & "/" & pOutInAccountID, 5, False, True, True, False, False)

        If pLineAR Is Nothing Then pLineAR = New List(Of Intuit.Ipp.Data.Line)

        ' A line needs an account name, an account Id, or a linked transaction.
        If pAccount = "" AndAlso pOutInAccountID = "" AndAlso pLinkedLstTrns Is Nothing Then
            pOutReason = "Account not specified "
            GoTo NormalExit
        End If
        ' The housekeeping call receives only local context and service variables; nothing later
        ' in this method reads them.
        If theContext Is Nothing Then
            If Not QBAPIHouseKeeper(lRealmId, lAccessToken, lAccessTokenSecret, lConsumerKey, lConsumerSecret, MyContext, MyDataService,
                False, Nothing, pOutReason) Then
                pOutReason = "abapi House Keeper Failed " & pOutReason
                Exit Function
            End If
        End If
        Line = New Intuit.Ipp.Data.Line
        BLPDetail = New Intuit.Ipp.Data.PaymentLineDetail


        ' -3 means no account was resolved. pTxnAct is reused later for the class index.
        pTxnAct = -3

        If pAccount <> "" OrElse pOutInAccountID <> "" Then
            If pOutInAccountID = "" Then
                pTxnAct = GetAccountNdx(pAccount, False, "", True, "", _
                    CType(-3, Intuit.Ipp.Data.AccountTypeEnum), False, _
                    CType(0, Intuit.Ipp.Data.AccountTypeEnum), True, pOutInAccountID, "", Nothing, "true", pOutReason)
                If pTxnAct < 0 Then
                    pOutReason = "BillPayment line account not found " & pAccount & " " & pOutReason
                    GoTo NormalExit
                End If
            Else
                ' Lookup by Id passes the shared AccountRet, then takes its FullyQualifiedName as
                ' the account name.
                pTxnAct = GetAccountNdx("", False, pOutInAccountID, True, "", _
                CType(-3, Intuit.Ipp.Data.AccountTypeEnum), False, _
                CType(0, Intuit.Ipp.Data.AccountTypeEnum), True, "", "", AccountRet, "true", pOutReason)
                If pTxnAct < 0 Then
                    pOutReason = "BillPayment line account not found from ID " & pAccount & " " & pOutReason
                    GoTo NormalExit
                End If
                pAccount = AccountRet.FullyQualifiedName

            End If
            ' A VB Collection is 1-based, so array index pTxnAct maps to item pTxnAct+1, which
            ' presumes AccountCollection was filled in the same order as the arrays. The test is
            ' strict: with 10 items, index 8 reads item 9 but index 9 reads nothing.
            If AccountRet Is Nothing AndAlso pTxnAct + 1 < AccountCollection.Count Then
                AccountRet = CType(AccountCollection(pTxnAct + 1), Intuit.Ipp.Data.Account)
            End If
        End If
        If pLinkedLstTrns IsNot Nothing Then
            LinkedTxn = New Intuit.Ipp.Data.LinkedTxn
            ' TxnType is the last dot-separated part of the object's ToString. An object whose
            ' ToString is its type name, Intuit.Ipp.Data.Bill, gives Bill. TxnId is read
            ' late-bound, and the linked line Id is fixed at "0".
            LinkedTxn.TxnType = Split(pLinkedLstTrns.ToString, ".").Last
            LinkedTxn.TxnId = pLinkedLstTrns.id
            LinkedTxn.TxnLineId = "0"
            ' The array's upper bound is pgmFAddToEachPrice10. Only element 0 is filled; the rest
            ' stay Nothing.
            Dim LinkedTxnAR() As Intuit.Ipp.Data.LinkedTxn = New Intuit.Ipp.Data.LinkedTxn(pgmFAddToEachPrice10) {}
            Line.LinkedTxn = LinkedTxnAR
            Line.LinkedTxn(0) = LinkedTxn
        End If
        ' A linked line with a zero amount leaves Amount unspecified; any other line gets the
        ' amount, even zero.
        If pAmtDec <> 0 OrElse pLinkedLstTrns Is Nothing Then
            Line.Amount = pAmtDec
            Line.AmountSpecified = True
        End If
        ' Class works like the account: an Id skips the lookup, and a name is turned into an index
        ' into ClassIDAR through GetClassNdx.
        If pClass <> "" OrElse pOutInClassId <> "" Then
            If pOutInClassId = "" Then
                pTxnAct = GetClassNdx(pClass, "", pOutReason)
                If pTxnAct > -1 Then
                    pOutInClassId = ClassIDAR(pTxnAct)
                Else
                    pOutReason = "Class not found " & pClass & " " & pOutReason
                    GoTo NormalExit
                End If
            End If
            BLPDetail.ClassRef = New ReferenceType With {.name = pClass, .Value = pOutInClassId}
        End If
        ' Linked lines get no detail type, so BLPDetail and any ClassRef set above are not
        ' attached to them.
        If pLinkedLstTrns Is Nothing Then
            Line.detailType = Intuit.Ipp.Data.LineDetailTypeEnum.PaymentLineDetail
            Line.detailTypeSpecified = True
            Line.AnyIntuitObject = BLPDetail
        End If
        pLineAR.Add(Line)
        QBAPIBillPaymentLineAddSub = True

NormalExit:
        fnDebug("AB API BillPayment Line Add Sub Exit " & QBAPIBillPaymentLineAddSub & " " & pOutReason, 5, False, True, True, False, False)
        Exit Function

Whoa:
        Ern = Err.Number
        Erd = Err.Description
        ' WhereAt is appended so the message shows the last label set before the error.
        pOutReason = "AB API BillPayment Line Add Sub Err=" & Ern & " " & Erd & " " & CommonStubNew.WhereAt

        If MyTesting Then
            L = 0
            Debugger.Break()
            If L = 0 Then Resume
            If L = 1 Then Return False
            If L = 2 Then Resume Next
        End If
        Resume NormalExit
    End Function


End Class
