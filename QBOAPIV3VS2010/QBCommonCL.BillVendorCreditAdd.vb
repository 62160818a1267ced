' Creates bills and vendor credits and adds expense lines in QuickBooks Online by forwarding
' arguments to QBAPIV3Cl. BillAddSub and VendorCreditAddSub open the connection, require a vendor
' name or ID, and return True only when the underlying add succeeds. ExpenseLineAddSub and
' CreditCardLineAddSub add one line to a caller-supplied list, choosing an item-based or
' account-based line. Every function shares one error pattern: in testing the debugger stops and
' retries, otherwise the error goes to pOutReason, is reported, and False is returned.
Imports Intuit.Ipp.Data
Imports System.Linq


Imports Intuit.Ipp.Core
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.LinqExtender
Imports System.Web
Imports System.Web.Security.AntiXss
Imports System.Reflection
Imports Intuit.Ipp.Utility
Imports Intuit.Ipp.QueryFilter



Partial Public Class QBCommonCL

#Region "Constants"
#End Region

#Region "Variables"
#End Region

#Region "Other Functions"

#End Region


#Region "Bill"

    ''' <summary>
    ''' Returns False with a reason when both vendor name and ID are empty. The bill, name, dates,
    ''' reference number, class, due date, department, terms, customer, amount and duplicate-number
    ''' flag go to QBAPIBillAddSub by position; the skipped positions take the callee's defaults, so
    ''' any change to the callee's parameter order must be mirrored here.
    ''' </summary>
    Public Function BillAddSub(ByRef pBillAdd As Bill, Optional ByVal pName As String = "", Optional ByVal pListID As String = _
                               "", Optional ByVal pTxnDate As String = "", Optional ByVal pRefNo As String = "", Optional ByVal pMemo As String = "", _
                               Optional ByVal pClass As String = "", Optional ByVal pClassListId As String = "", Optional ByVal pTerms As String = _
                               "", Optional ByVal pTermsListId As String = "", Optional ByVal pCust As String = "", Optional ByVal pCustListId As String = _
                               "", Optional ByVal pToPrint As Object = Nothing, Optional ByVal pAccntPayable As String = "", Optional ByVal pAccntPayableListId As String = "", Optional ByRef pRequestMsgSet As Object = Nothing, Optional ByVal pDueDate As String = "", Optional ByVal pDepartment As String = "", Optional ByVal pDepartmentListId As String = "", Optional ByVal pAmt As String = "", Optional ByVal pAllowDupDocNum As Boolean = False, Optional ByVal pIncludeQueryParam As List(Of String) = Nothing, Optional ByRef pOutReason As String = "") As Boolean
        Dim G2, i, j, k, m, n As Integer
        Dim KeyWord, lSearch As String
        Dim DT_Renamed, Temp, Reason As String
        KeyWord = ""
        lSearch = ""
        DT_Renamed = ""
        Temp = ""
        Reason = ""

        On Error GoTo fnErr

        Doing = "L"
        QBOpen()

        ' The check comes after QBOpen, so the connection is opened even when the call is
        ' rejected.
        If pName = "" And pListID = "" Then
            pOutReason = "Vendor name/id is missing "
            Return False
        End If

        If QBAPIV3Cl.QBAPIBillAddSub(pBillAdd, , pName, pTxnDate, pRefNo, ,,,,,, pClass, pClassListId, pDueDate,,,,,,, False, , True, pDepartment, pDepartmentListId, pTerms, pTermsListId, , , 0,, , , , pCust, pCustListId, , pAmt, pAllowDupDocNum, pIncludeQueryParam, pOutReason) Then
            Return True
        End If
        ' A failed add leaves without logging and returns False; fnExit runs only when the error
        ' handler resumes there.
        Exit Function
fnExit:
        fnDebug("Bill Add Sub Exit " & BillAddSub & " " & pOutReason)
        Return BillAddSub
fnErr:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Bill Add Sub Err=" & Ern & " " & Erd & " " & WhereAt

        ' In testing Resume retries the failing line. Otherwise errors 438 and qbErrNotInVer are
        ' skipped with Resume Next, and anything else is reported and resumes at fnExit, which
        ' logs and returns False.
        If MyTesting Then
            Stop
            Resume
        ElseIf Ern = qbErrNotInVer Or Ern = 438 Then
            Resume Next
        End If

        Msg = "An internal error has prevented this transactions from being imported" & vbCrLf & Msg
        pOutReason = Msg
        DoErrorsNoReturnStd(Msg, "ERROR")
        Resume fnExit
    End Function

#End Region

#Region "VendorCredit"

    Public Function VendorCreditAddSub(ByRef pOutVendorCreditAdd As VendorCredit, Optional ByVal pName As String = "", Optional ByVal pListID As String = _
                                    "", Optional ByVal pTxnDate As String = "", Optional ByVal pRefNo As String = "", Optional ByVal pMemo As String = "", Optional ByVal pClass As String = _
                                    "", Optional ByVal pClassListId As String = "", Optional ByVal pTerms As String = "", Optional ByVal pTermsListId As String = "", _
                                    Optional ByVal pCust As String = "", Optional ByVal pCustListId As String = "", Optional ByVal pToPrint As Object = Nothing, Optional ByVal pAccntPayable As String = _
                                    "", Optional ByVal pAccntPayableListId As String = "", Optional ByRef pRequestMsgSet As Object = Nothing, Optional ByVal pDueDate As String = "", Optional ByVal pDepartment As String = _
                                    "", Optional ByVal pDepartmentListId As String = "", Optional ByRef pOutReason As String = "") As Boolean

        Dim G2 As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim m As Integer
        Dim n As Integer
        Dim KeyWord As String
        Dim lSearch As String
        Dim DT_Renamed As String
        Dim Temp As String
        Dim Reason As String
        KeyWord = ""
        lSearch = ""
        DT_Renamed = ""
        Temp = ""
        Reason = ""

        ' A supplied message set replaces the shared RequestMsgSet before error handling is set
        ' up, and stays there for later calls on this class.
        If Not IsNothing(pRequestMsgSet) Then
            RequestMsgSet = pRequestMsgSet
        End If

        On Error GoTo fnErr

        Doing = "L"
        QBOpen()

        If pName = "" And pListID = "" Then
            pOutReason = "Vendor name/id is missing "
            Return False
        End If

        ' Same positional pattern as the bill call, but without the amount and duplicate-number
        ' arguments.
        If QBAPIV3Cl.QBAPIVendorCreditAddSub(pOutVendorCreditAdd, , pName, pTxnDate, pRefNo, , , , , , , pClass, pClassListId, pDueDate, , , , , , , False, , True, pDepartment, pDepartmentListId, pTerms, pTermsListId, , , 0,, , , , pCust, pCustListId, , pOutReason) Then
            Return True
        End If

        Return False
fnExit:
        fnDebug("VendorCredit Add Sub Exit " & VendorCreditAddSub & " " & pOutReason)
        Return VendorCreditAddSub
fnErr:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "VendorCredit Add Sub Err=" & Ern & " " & Erd & " " & WhereAt

        If MyTesting Then
            Stop
            Resume
        ElseIf Ern = qbErrNotInVer Or Ern = 438 Then
            Resume Next
        End If

        Msg = "An internal error has prevented this transactions from being imported" & vbCrLf & Msg
        pOutReason = Msg
        DoErrorsNoReturnStd(Msg, "ERROR")
        Resume fnExit
    End Function


#End Region


    Public Function ExpenseLineAddSub(ByVal pAmt As String, ByRef pLineAR As List(Of Line), Optional ByVal pDesc As String = _
                                     "", Optional ByVal pAccnt As String = "", Optional ByRef pOutInAccountId As String = "", Optional ByVal pClass As String = _
                                     "", Optional ByRef pOutInClassID As String = "", Optional ByVal pCust As String = "", Optional ByRef pOutInCustID As String = _
                                     "", Optional ByRef pBillable As String = "", Optional ByVal pAddObj As Object = Nothing, Optional ByRef pOutReason As String = "") As Boolean


        Dim G2, i, j, k, m, n As Integer
        Dim KeyWord, lSearch As String
        Dim DT_Renamed, Temp, Reason As String

        KeyWord = ""
        lSearch = ""
        DT_Renamed = ""
        Temp = ""
        Reason = ""

        On Error GoTo fnErr

        ' Adds an account-based line with no tax code, passing Date.MinValue as text for the date.
        ' The ByRef account, class and customer ID parameters are forwarded, so whatever the
        ' callee sets reaches the caller.
        If QBAPIV3Cl.QBAPIAccountBasedExpenseLineAdd(pLineAR, pAmt, pAccnt, pOutInAccountId, pDesc, "", CStr(Date.MinValue), pClass, pOutInClassID, pCust, pOutInCustID,, "",, pBillable, pOutReason) Then
            Return True
        End If

' A failed add falls into fnExit, which logs and returns False.
fnExit:
        fnDebug("Expense Line Add Sub Exit " & ExpenseLineAddSub & " " & pOutReason)
        Return ExpenseLineAddSub
fnErr:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Expense Line Add Sub Err=" & Ern & " " & Erd & " " & WhereAt

        ' No error number is skipped here: outside testing every error is reported, copied to
        ' pOutReason, and resumes at fnExit with False.
        If MyTesting Then
            Stop
            Resume
        End If

        Msg = "An internal error has prevented this transactions from being imported" & vbCrLf & Msg
        pOutReason = Msg
        DoErrorsNoReturnStd(Msg, "ERROR")
        Resume fnExit
    End Function


    Public Function CreditCardLineAddSub(ByRef pLineAR As List(Of Line), ByVal pName As String, _
                                         Optional ByVal pDate As String = "", Optional ByVal pItem As String = _
                                         "", Optional ByRef pListID As String = "", Optional ByVal pQty As String = _
                                         "", Optional ByRef pCost As String = "", Optional ByVal pAmt As String = "", Optional ByVal pDesc As String = _
                                         "", Optional ByRef pCust As String = "", Optional ByRef pOutInCustListId As String = "", Optional ByVal pClass As String = _
                                         "", Optional ByRef pOutInClassListId As String = "", Optional ByVal pMemo As String = "", Optional ByVal pAccnt As String = _
                                         "", Optional ByRef pOutInAccntId As String = "", Optional ByVal pTaxCode As String = "", Optional ByVal pTaxAmt As String = "", Optional ByRef pOutORLineAdd As Object = Nothing, Optional ByRef pOutLineAdd As Object = Nothing, Optional ByVal pIsGroup As Boolean = False, Optional ByVal pDescOnly As Boolean = False, Optional ByVal pClear As Boolean = False, Optional ByVal pObj As Object = Nothing, Optional ByVal pBillable As String = "", Optional ByRef pOutReason As String = "") As Boolean
        Dim G2, i, j, k, m, n As Integer
        Dim KeyWord, lSearch As String
        Dim DT_Renamed, Temp, Reason As String

        KeyWord = ""
        lSearch = ""
        DT_Renamed = ""
        Temp = ""
        Reason = ""
        ' Clearing pOutReason on entry means any text present after return came from the callee or
        ' the error handler.
        pOutReason = ""

        On Error GoTo fnErr

        If pItem <> "" OrElse pAccnt <> "" Then
            G2 = 0
        Else
            G2 = 1
        End If

        G2 = G2 And Not pDescOnly

        ' A non-empty pItem selects an item-based line with cost and quantity; otherwise an
        ' account-based line is requested, even if pAccnt is also empty. pClear and pBillable are
        ' forwarded in both cases.
        If pItem <> "" Then
            If QBAPIV3Cl.QBAPIAddItemBasedExpenseLine(pLineAR, pItem, pListID, pDesc, pCost, pQty, pAmt,, pTaxCode, , pClass, pOutInClassListId, , , , , pCust, pOutInCustListId, pClear, pBillable, pOutReason) Then
                Return True
            End If
            ' A failed add exits without logging and returns False; fnExit is reached only through
            ' the error handler.
            Exit Function
        Else
            If QBAPIV3Cl.QBAPIAccountBasedExpenseLineAdd(pLineAR, pAmt, pAccnt, pOutInAccntId, pDesc, pTaxCode, Nothing, pClass, pOutInClassListId, pCust, pOutInCustListId, Nothing, "", pClear, pBillable, pOutReason) Then
                Return True
            End If
            Exit Function
        End If


fnExit:
        fnDebug("Expense Line Add Sub Exit " & CreditCardLineAddSub & " " & pOutReason)
        Return CreditCardLineAddSub
fnErr:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Expense Line Add Sub Err=" & Ern & " " & Erd & " " & WhereAt

        ' Outside testing any error is reported, stored in pOutReason, and the function returns
        ' False through fnExit.
        If MyTesting Then
            Stop
            Resume
        End If

        Msg = "An internal error has prevented this transactions from being imported" & vbCrLf & Msg
        pOutReason = Msg
        DoErrorsNoReturnStd(Msg, "ERROR")
        Resume fnExit
    End Function


End Class
