' Turns string arguments into QuickBooks Online Purchase and Deposit objects without sending them,
' resolving names to ids so that a later call can submit them. Each function first creates the
' shared theContext through QBAPIHouseKeeper if it is still Nothing. It then looks up any missing
' ids, either through query helpers that return entity lists or through lookups that return an
' index into cached id arrays. Ids passed in ByRef skip the lookup and resolved ids are written
' back, and early validation failures use Exit Function, returning False without the L1 debug log.
' QBAPIPurchaseAddSub also changes theContext.Include, which stays in effect for later requests on
' that shared context.
Imports Microsoft.VisualBasic
Imports System
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.QueryFilter
Imports DevDefined.OAuth
Imports System.Web
Imports System.Collections.Generic

Partial Public Class QBAPIV3Cl

    'Purchace Calls
    '-----------------------------------------------------

    Public Shared Function QBAPIPurchaseAddSub(ByRef pOutPurchase As Purchase, pAmtStr As String, pNameTypeStr As String, pPaymentType As PaymentTypeEnum, Optional pNameId As String = Nothing, Optional pName As String = Nothing, Optional pAccnt As String = Nothing, Optional ByRef pOutInAccntID As String = Nothing, Optional pDepartment As String = Nothing, Optional pDepartmentId As String = Nothing, Optional pTxnDate As String = Nothing, Optional pDocNum As String = Nothing, Optional pDoLineTest As Boolean = False, Optional pPrivateNote As String = Nothing, Optional pMemo As String = Nothing, Optional pClass As String = Nothing, Optional ByRef pOutInClassID As String = Nothing, Optional pPrintStatus As PrintStatusEnum = -1, Optional pAddrAR() As String = Nothing, Optional pCredit As Boolean = False, Optional pSparse As Boolean = False, Optional pAllowDupDocNum As Boolean = False, Optional pIncludeQueryParam As List(Of String) = Nothing, Optional ByRef pOutReason As String = "") As Boolean
        Dim tmpMess As String
        Dim allowDupsIndex As Integer = 0
        Dim lAccessToken, lAccessTokenSecret, lConsumerKey, lConsumerSecret As String
        Dim tmpRealmID As String
        Dim tmpDataService As Intuit.Ipp.DataService.DataService
        Dim SaveDocNum As String
        Dim MyEntityRef As Intuit.Ipp.Data.ReferenceType
        Dim ClassId As String
        Dim QBNameId As String
        Dim tmpMethod As String = ""

        ' The function value starts False and is set True only at the end, so every Exit Function
        ' before that returns False.
        QBAPIPurchaseAddSub = False
        MyEntityRef = New Intuit.Ipp.Data.ReferenceType
        tmpDataService = Nothing
        ClassId = Nothing
        QBNameId = pNameId
        SaveDocNum = Nothing
        pOutReason = ""
        tmpRealmID = ""

        lAccessToken = ""

        lAccessTokenSecret = ""
        lConsumerKey = ""
        lConsumerSecret = ""

        On Error GoTo Err_Renamed

        ' A Purchase passed in is reused and filled in place, and only Nothing gets a new one, so
        ' fields set by an earlier call remain unless they are overwritten below.
        If (pOutPurchase Is Nothing) Then
            pOutPurchase = New Intuit.Ipp.Data.Purchase
        End If

        ' On failure the housekeeper's own reason is replaced with a fixed message.
        If (theContext Is Nothing) Then
            If (Not QBAPIHouseKeeper(tmpRealmID, lAccessToken, lAccessTokenSecret, lConsumerKey, lConsumerSecret, theContext, tmpDataService, False, Nothing, pOutReason) = True) Then
                pOutReason = " Initialization failed "
                Return False
            End If
        End If

        Dim tmpReason As String = ""
        Dim QBAccountService As Intuit.Ipp.QueryFilter.QueryService(Of Intuit.Ipp.Data.TaxCode)
        Dim CustomerList As List(Of Customer)
        Dim VendorList As List(Of Intuit.Ipp.Data.Vendor)
        Dim EmployeeList As List(Of Employee)
        Dim amtDec As Decimal

        ' Keeps the allowduplicatedocnum include flag on the shared context in line with
        ' pAllowDupDocNum. A supplied pIncludeQueryParam replaces Include with a copy and gets the
        ' flag added when requested. With no list, asking for duplicates sets Include to a new
        ' list holding only the flag unless the flag is already there. With neither, an existing
        ' flag is removed.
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
            End If
        Else
            If Not pAllowDupDocNum AndAlso theContext.Include IsNot Nothing AndAlso theContext.Include.Contains("allowduplicatedocnum") Then
                ' When the flag is the only entry the list is cleared; otherwise just that entry
                ' is removed, and a failed index lookup is only logged.
                If (theContext.Include.Count = 1) Then
                    theContext.Include.Clear()
                ElseIf theContext.Include.Count > 1 Then
                    allowDupsIndex = theContext.Include.IndexOf("allowduplicatedocnum")
                    If (allowDupsIndex < 0) Then
                        tmpMess = "AB API Purchase Add Sub - ******  Unable to clear allowduplicatedocnum " & allowDupsIndex
                        CommonStubNew.fnDebug(tmpMess, 5, False, True, True, False, False)
                    Else
                        theContext.Include.RemoveAt(allowDupsIndex)
                    End If
                End If
            End If
        End If

        QBAccountService = New Intuit.Ipp.QueryFilter.QueryService(Of Intuit.Ipp.Data.TaxCode)(theContext)


        getQBIds(QBNameId, QBNameId, QBNameId, tmpMethod, ClassId, SaveDocNum, pName, pName, pName, Nothing, pClass, pDepartment)
        ' Credit and sparse are always written and marked specified, so by default the built
        ' object carries Credit False and sparse False.
        pOutPurchase.Credit = pCredit
        pOutPurchase.CreditSpecified = True

        pOutPurchase.sparse = pSparse
        pOutPurchase.sparseSpecified = True

        ' Without an account name or id the call ends here, returning False and skipping the L1
        ' log.
        If aIsNil(pAccnt) AndAlso aIsNil(pOutInAccntID) Then
            pOutReason = "Account is missing"
            Exit Function
        End If
        ' pPrintStatus defaults to -1, so only a value of zero or more is copied into PrintStatus.
        If pPrintStatus > -1 Then
            pOutPurchase.PrintStatus = pPrintStatus
            pOutPurchase.PrintStatusSpecified = True
        Else
            pOutPurchase.PrintStatusSpecified = False
            If aIsNil(pDocNum) Then
            End If
        End If

        'CHeck input account:
        If aIsNil(pOutInAccntID) Then
            Dim AccountCol As Collection
            Dim AccountQueryReason As String

            ' The account is searched by name only when no id was passed; the first result is
            ' taken when several match, and its id is written back to the ByRef pOutInAccntID.
            Dim AccountList As List(Of Intuit.Ipp.Data.Account) = QBAPIAccountQuerySub("", pAccnt, Nothing, Nothing, Nothing, Nothing, Nothing, tmpReason, "", False, True, AccountCol, "true", AccountQueryReason)
            If AccountList Is Nothing OrElse AccountList.Count < 1 Then
                pOutReason = "Account not found " & System.Convert.ToString(pAccnt)
                Exit Function
            Else
                pOutInAccntID = AccountList.Item(0).Id
            End If
        End If
        pOutPurchase.AccountRef = New Intuit.Ipp.Data.ReferenceType() With {.Value = pOutInAccntID}

        ' A Nothing pName or pNameId compares equal to an empty string here, so the payee block
        ' runs only when one of them has a value.
        If pName <> "" OrElse pNameId <> "" Then

            ' An id passed in skips the lookup for every type; otherwise the query for
            ' pNameTypeStr runs and the Id of its first result is used. pNameTypeStr must equal
            ' Customer, Vendor or Employee, or the call ends with Unknown NameType.
            QBNameId = pNameId

            MyEntityRef.name = pName
            MyEntityRef.type = pNameTypeStr
            'Custosmer/Vendor/Employee
            If pNameTypeStr = "Customer" Then
                If String.IsNullOrEmpty(QBNameId) Then
                    CustomerList = QBAPICustomerQuerySub(pName, Nothing, Nothing, "", "", "")
                    If Not CustomerList Is Nothing AndAlso CustomerList.Count > 0 Then
                        QBNameId = CustomerList.Item(0).Id
                    End If
                End If


            ElseIf pNameTypeStr = "Vendor" Then
                If String.IsNullOrEmpty(QBNameId) Then
                    VendorList = QBAPIVendorQuerySub(pName, Nothing, "", "", "", "", "")
                    If Not VendorList Is Nothing AndAlso VendorList.Count > 0 Then
                        QBNameId = VendorList.Item(0).Id
                    End If
                End If
            ElseIf pNameTypeStr = "Employee" Then
                If String.IsNullOrEmpty(QBNameId) Then
                    EmployeeList = QBAPIEmployeeQuerySub(pName, Nothing, "")
                    If Not EmployeeList Is Nothing AndAlso EmployeeList.Count > 0 Then
                        QBNameId = EmployeeList.Item(0).Id
                    End If
                End If
            Else
                pOutReason = "Unknown NameType=" & pNameTypeStr
                Exit Function
            End If
            ' An empty id after the lookup ends the call without the L1 log; for example type
            ' Vendor with name "X" and no match gives "Vendor not found=X".
            If String.IsNullOrEmpty(QBNameId) Then
                pOutReason = pNameTypeStr & " not found=" & pName
                Exit Function
            End If
            ' EntityRef carries the id only, not the name or type.
            pOutPurchase.EntityRef = New Intuit.Ipp.Data.ReferenceType() With {.Value = QBNameId}
            MyEntityRef.Value = QBNameId
        End If
        pOutPurchase.PaymentType = pPaymentType
        pOutPurchase.PaymentTypeSpecified = True

        ' An empty pDocNum leaves any DocNumber already on a reused Purchase in place.
        If Not String.IsNullOrEmpty(pDocNum) Then
            pOutPurchase.DocNumber = pDocNum

        End If

        ' An unparsable date ends the call with False before the L1 log.
        If (aIsNotNil(pTxnDate)) Then
            Dim tmDt As DateTime
            If (System.DateTime.TryParse(pTxnDate, tmDt) = False) Then
                pOutReason = "Invalid TxnDate " & pTxnDate
                Exit Function
            End If
            pOutPurchase.TxnDate = tmDt
            pOutPurchase.TxnDateSpecified = True
        End If

        If (Not String.IsNullOrEmpty(pPrivateNote)) Then
            pOutPurchase.PrivateNote = pPrivateNote
        End If
        If (Not String.IsNullOrEmpty(pMemo)) Then
            pOutPurchase.Memo = pMemo
        End If


        ' Example: "250" sets TotalAmt to 250, while "abc" jumps to L1, which logs and returns
        ' False with the fields set so far left on pOutPurchase.
        If (pAmtStr <> "") Then
            amtDec = 0
            If Decimal.TryParse(pAmtStr, amtDec) = True Then
                pOutPurchase.TotalAmtSpecified = True
                pOutPurchase.TotalAmt = amtDec
            Else
                pOutReason = "Amount not numeric " & pAmtStr
                GoTo L1
            End If
        End If

        ' The remit-to address is built only from an array of at least 16 entries; a shorter array
        ' is ignored without error.
        If Not pAddrAR Is Nothing AndAlso pAddrAR.Length >= 16 Then
            pOutPurchase.RemitToAddr = DoCommonAddr(pAddrAR)
        End If

        ' Reached only when every check passed; L1 then logs and returns True.
        QBAPIPurchaseAddSub = True
L1:
        tmpMess = "AB API Purchase Add Sub Exit " & QBAPIPurchaseAddSub & " " & pOutReason
        CommonStubNew.fnDebug(tmpMess, 5, False, True, True, False, False)
        Exit Function

' Records the error in CommonStubNew.Ern, Erd and pOutReason. In testing, L = 0 retries the
' statement, 1 returns False and 2 skips it; otherwise control resumes at L1, which logs and
' returns the current function value, normally False.
Err_Renamed:
        CommonStubNew.Ern = Err.Number
        CommonStubNew.Erd = Err.Description
        pOutReason = "AB API Purchase Add Sub Err= " & CommonStubNew.Ern & " " & CommonStubNew.Erd
        If MyTesting Then
            Stop
            CommonStubNew.L = 0

            Select Case CommonStubNew.L
                Case 0 : Resume
                Case 1 : Return False
                Case 2 : Resume Next
            End Select
        End If

        Resume L1

    End Function

      ''' <summary>
      ''' Builds a new Deposit in pOutDeposit, replacing whatever the caller passed, and returns
      ''' True once every part that was given has been resolved; nothing is sent here. Account,
      ''' department and currency follow one rule: an id passed ByRef is used, otherwise the name is
      ''' looked up and the id found is written back. A failed lookup returns False through Exit
      ''' Function without the exit log.
      ''' </summary>
      Public Shared Function QBAPIDepositAddSub(ByRef pOutDeposit As Deposit, _
         pDepositToAccount As String, Optional pAmtStr As String = "", _
         Optional ByRef pOutInDepositToAccountId As String = "", _
         Optional pDocNo As String = "", _
         Optional pDateStr As String = "", _
         Optional pDepartment As String = "", _
         Optional ByRef pOutInDepartmentID As String = "", _
         Optional pCurrency As String = "", _
         Optional ByRef pOutInCurrencyId As String = "", _
         Optional pPrivateNote As String = "", _
         Optional pCashBackDec As Double = 0.0, _
         Optional pCashBackMemo As String = "", _
         Optional pTxnSource As String = "", _
         Optional ByRef pOutReason As String = "") As Boolean


        Dim tmpReason As String
        Dim TmpNdx As Integer

        QBAPIDepositAddSub = False
        tmpReason = ""

        On Error GoTo Err_Renamed

        Dim tmpMess As String = "AB API Deposit Add sub Entry "
        CommonStubNew.fnDebug(tmpMess, 5, False, True, True, False, False)
        If (theContext Is Nothing) Then
            ' Unlike the purchase builder, a housekeeper failure keeps the housekeeper's reason,
            ' with a prefix added.
            If Not QBAPIHouseKeeper(TheRealmID, accessToken, accessTokenSecret, consumerKey, consumerSecret, theContext, TheDataService, False, Nothing, pOutReason) Then
                pOutReason = "abapi House Keeper Failed " & pOutReason
                Return False
            End If
        End If
        pOutDeposit = New Deposit
        Dim MyAcct As Account
        'ReceivedFromType ReceivedFromRef CurrencyRef CashBack DepositToAccountRef PrintStatus TxnSource
        If (pDepositToAccount <> "") OrElse (pOutInDepositToAccountId <> "") Then
            If (pOutInDepositToAccountId = "") Then
                ' GetAccountNdx is called with account type value -3 and returns an index into
                ' AccountIDAR, or a negative value when nothing matches.
                TmpNdx = GetAccountNdx(pDepositToAccount, False, "", True, "", -3, False, 0, True, "", "", MyAcct, "true", pOutReason)
                If (TmpNdx > -1) Then
                    pOutInDepositToAccountId = AccountIDAR(TmpNdx)
                Else
                    pOutReason = "Account/Account not found " & pDepositToAccount
                    Exit Function
                End If
            End If
            If (pOutInDepositToAccountId = "") Then
                pOutReason = "Required Account to not found " & pDepositToAccount & "/" & pOutInDepositToAccountId
                GoTo L1
            End If
        End If
        ' Reached on every path past the account checks, carrying both the name given by the
        ' caller and the resolved id.
        pOutDeposit.DepositToAccountRef = New Intuit.Ipp.Data.ReferenceType() With {.name = pDepositToAccount, .Value = pOutInDepositToAccountId}
        ' The department is optional; when it is given by name, the index from GetDepartmentNdx
        ' selects the id from DepartmentIDAR, and the reference keeps the caller's name alongside
        ' it.
        If (pDepartment <> "" OrElse pOutInDepartmentID <> "") Then
            If (pOutInDepartmentID = "") Then
                TmpNdx = GetDepartmentNdx(pDepartment, "", False, True, pOutReason)
                If (TmpNdx > -1) Then
                    pOutInDepartmentID = DepartmentIDAR(TmpNdx)
                Else
                    pOutReason = "Department/Department not found " & pDepartment
                    Exit Function
                End If
            End If
            If (pOutInDepartmentID <> "") Then
                pOutDeposit.DepartmentRef = New Intuit.Ipp.Data.ReferenceType() With {.name = pDepartment, .Value = pOutInDepartmentID}
            End If
        End If
        QBSetVal(pOutDeposit.DocNumber, pDocNo, False, False, False, True, False, "")
        QBSetVal(pOutDeposit.PrivateNote, pPrivateNote, False, False, False, True, False, "")

        If pAmtStr <> "" Then
            ' The parse writes straight into TotalAmt, because Visual Basic passes a property
            ' ByRef through a temporary and copies it back. For example "99.95" gives 99.95, while
            ' a failure jumps to L1 and returns False.
            If Decimal.TryParse(pAmtStr, pOutDeposit.TotalAmt) = False Then
                pOutReason = "Invalid Deposit total amount " & pAmtStr
                GoTo L1
            End If
            pOutDeposit.TotalAmtSpecified = True
        End If

        If pCurrency <> "" OrElse pOutInCurrencyId <> "" Then
            If (pOutInCurrencyId = "") Then
                ' The currency uses the same index lookup; the found id is taken from CurrencyIDAR
                ' and written back to pOutInCurrencyId.
                TmpNdx = GetCurrencyNdx(pCurrency, "", False, True, pOutReason)

                If (TmpNdx > -1) Then
                    pOutInCurrencyId = CurrencyIDAR(TmpNdx)
                Else
                    pOutReason = "Currency/Currency not found " & pCurrency
                    Exit Function
                End If
            End If
            If (pOutInCurrencyId <> "") Then
                pOutDeposit.CurrencyRef = New Intuit.Ipp.Data.ReferenceType() With {.name = pCurrency, .Value = pOutInCurrencyId}
            End If
        End If
        QBSetVal(pOutDeposit.TxnSource, pTxnSource, False, False, False, True, False, "")

        ' IsDate and CDate use the current culture; a blank or unparsable pDateStr is passed over
        ' without error and leaves TxnDate unspecified, unlike the purchase builder, which fails
        ' on a bad date.
        If IsDate(pDateStr) Then
            pOutDeposit.TxnDate = CDate(pDateStr)
            pOutDeposit.TxnDateSpecified = True
        End If

        ' Cash back is added only for a non-zero amount and is converted from Double to Decimal,
        ' so 20.0 becomes Amount 20, with the memo passed to QBSetVal.
        If Not pCashBackDec = 0.0 Then
            If pOutDeposit.CashBack Is Nothing Then
                pOutDeposit.CashBack = New Intuit.Ipp.Data.CashBackInfo
            End If
            pOutDeposit.CashBack.Amount = CDec(pCashBackDec)
            pOutDeposit.CashBack.AmountSpecified = True
            QBSetVal(pOutDeposit.CashBack.Memo, pCashBackMemo, False, False, False, True, False, "")
        End If

        QBAPIDepositAddSub = True
L1:
        tmpMess = "AB API Deposit Add Sub Exit " & QBAPIDepositAddSub & " " & pOutReason
        CommonStubNew.fnDebug(tmpMess, 5, False, True, True, False, False)
        Exit Function

' Same handler pattern as the purchase builder: the error text goes into pOutReason and, outside
' testing, control resumes at L1, which logs and returns the current value, False unless it was
' already set.
Err_Renamed:
        CommonStubNew.Ern = Err.Number
        CommonStubNew.Erd = Err.Description
        pOutReason = "AB API Deposit Add Sub Err=" & CommonStubNew.Ern & " " & CommonStubNew.Erd
        If MyTesting Then
            Stop
            CommonStubNew.L = 0

            Select Case CommonStubNew.L
                Case 0 : Resume
                Case 1 : Return False
                Case 2 : Resume Next
            End Select
        End If

        Resume L1


    End Function

    End Class
