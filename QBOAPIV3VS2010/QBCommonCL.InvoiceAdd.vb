' Creates invoices, and sales transactions of a given type, in QuickBooks Online by filling in the
' header and customer reference and then passing everything to QBAPICommonSalesAddSub, which
' builds and saves the transaction. InvoiceAddSub first rejects a request with neither name nor
' Id, and unless duplicates are allowed it refuses a reference number that already exists. It then
' resolves the customer by name when no Id is given. Both routines turn print and email flags into
' status strings, call QBOpen before any service work, and report failures through
' DoErrorsNoReturnStd, leaving a False result.
Option Explicit On
Imports System.Web
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.LinqExtender
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.Utility
Imports Intuit.Ipp.Exception

Partial Public Class QBCommonCL


    Function InvoiceAddSub(Optional ByRef pName As String = "", Optional ByVal pDate As String = "", _
       Optional ByVal pMemo As String = "", Optional ByVal pCustomerMsg As String = "", Optional ByVal pPending As String = "", _
       Optional ByRef pOutInListID As String = "", Optional ByVal pTemplate As String = "", _
       Optional ByVal pTemplateListid As String = "", Optional ByVal pShipMethod As String = "", Optional ByVal pTrackingNum As String = "", _
       Optional ByVal pRep As String = "", Optional ByVal pClass As String = "", Optional ByVal pClassListID As String = "", _
       Optional ByVal pPONum As String = "", Optional ByVal pTerms As String = "", _
       Optional ByVal pRefNo As String = "", Optional ByVal pAllowBlankRefNO As Boolean = False, _
       Optional ByVal pSetToPrint As Boolean = False, Optional ByVal pSetToEmail As Boolean = False, _
       Optional ByVal pPrintStatus As String = "", Optional ByVal pEmailStatus As String = "", Optional ByVal pBAddrAR() As String = Nothing, Optional ByVal pSAddrAR() As String = Nothing, _
        Optional ByRef pOutAddObj As Intuit.Ipp.Data.Invoice = Nothing, Optional ByVal pClearAddObj As Boolean = True, Optional ByVal pAllowDups As Boolean = False, _
         Optional ByVal pShipDate As String = "", Optional ByVal pDueDate As String = "", _
         Optional ByVal pAccntRec As String = "", Optional ByVal pOutInAccntRecId As String = "", _
          Optional ByVal pTaxCode As String = "", Optional ByVal pTaxCodeId As String = "", Optional ByVal pTaxItem As String = "", _
       Optional ByVal pTaxAmt As Decimal = 0D, Optional ByVal pDoTax As Boolean = True, Optional ByVal pTaxIncludedStr As String = "", Optional ByVal pTaxLetQBODo As Boolean = False, Optional ByRef pCFAR() As String = Nothing, _
         Optional ByVal pAllowDupDocNum As Boolean = False, Optional ByVal pIncludeQueryParam As List(Of String) = Nothing, Optional ByVal pAllowIPNPayment As Boolean = True, _
      Optional ByVal pEmailAddr As String = "", Optional ByVal pDepartment As String = "", _
            Optional ByVal pDepartmentId As String = "", Optional ByRef pOutReason As String = "") As Boolean
        'INVOICE Add

        Dim i As Integer = 0
        ' pCustomerNotFound, pTermsListId, pTermsName and Customer are declared for this routine.
        ' Customer is passed, set to Nothing, into the customer query.
        Dim pCustomerNotFound As Boolean
        Dim pPaymentStatus
        Dim pEmailStat As String
        Dim pPrintStat As String
        Dim pTermsListId As String = ""
        Dim pTermsName As String = ""
        Dim Customer As Intuit.Ipp.Data.Customer
        Dim CustomerList As List(Of Intuit.Ipp.Data.Customer)

        On Error GoTo Err1
        fnDebug("Invoice Add Sub Enter " & pName & "/" & pOutInListID & " email=" & pEmailAddr & " TaxAmt=" & pTaxAmt & " Let QuickBooks Online Do=" & pTaxLetQBODo & " TaxCode=" & pTaxCode & "TaxCodeId=" & pTaxCodeId & " taxamt=" & pTaxAmt & " TaxItem=" & pTaxItem & " DoTax=" & pDoTax, 5, False, True, True, False, False)

        pOutReason = ""
        ' Clearing also replaces the shared LineAR with an empty list. With pClearAddObj False,
        ' lines already collected by the caller stay in LineAR for this invoice.
        If pClearAddObj = True Then
            pOutAddObj = Nothing
            LineAR = New List(Of Intuit.Ipp.Data.Line)
        End If
        pPrintStat = ""
        ' An explicit print status wins. Otherwise pSetToPrint gives "NeedToPrint". With neither,
        ' the status stays empty.
        If pPrintStatus <> "" Then
            pPrintStat = pPrintStatus
        ElseIf pSetToPrint = True Then
            pPrintStat = "NeedToPrint"
        End If

        pEmailStat = ""
        ' Email status follows the same precedence, with pSetToEmail giving "NeedToSend".
        If pEmailStatus <> "" Then
            pEmailStat = pEmailStatus
        ElseIf pSetToEmail = True Then
            pEmailStat = "NeedToSend"
        End If


        'check connection
        Doing = "L"
        pPaymentStatus = pPending
        Call QBOpen("", True, False, "", False, True, "XML", "")
        ' The handler is armed again after QBOpen, so errors raised from here on still go to Err1.
        On Error GoTo Err1
        pOutReason = ""

        ' Without a name or an Id there is no customer to bill. The routine exits with a reason
        ' and a False result.
        If pName = "" AndAlso pOutInListID = "" Then
            pOutReason = "Name and id are blank"
            GoTo ExitFunction
        End If

        ' The duplicate check runs only for a non-blank reference number when pAllowDups is False.
        ' Any match, even one, stops the add.
        If pRefNo <> "" AndAlso pAllowDups = False Then
            InvoiceRetList = QBAPIInvoiceQuerySub(Nothing, Nothing, "", Nothing, pRefNo, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
                                                  Nothing, Nothing, Nothing, Nothing, Nothing, enPaidStatus.enAll, "", "", Nothing, Nothing, pOutReason)

            If Not (InvoiceRetList Is Nothing) AndAlso InvoiceRetList.Count > 0 Then
                ' The first match is kept in the class-level InvoiceRet, so the caller can inspect
                ' the existing invoice.
                InvoiceRet = InvoiceRetList(0)
                pOutReason = "Duplicate Transaction Document(s) Found count=" & InvoiceRetList.Count
                GoTo ExitFunction
            End If

        End If

        'Is the name in the list?
        pOutAddObj = New Intuit.Ipp.Data.Invoice
        pOutAddObj.CustomerRef = New Intuit.Ipp.Data.ReferenceType

        ' Without an Id, the customer is looked up by name and the first match's Id is used. If
        ' nothing matches, the Id stays empty and QBSetValRN puts the name on the reference
        ' instead.
        If pOutInListID = "" Then
            Customer = Nothing
            CustomerList = QBAPICustomerQuerySub(pName, Nothing, Customer, "", "", "")
            If CustomerList IsNot Nothing AndAlso CustomerList.Count > 0 Then
                pOutInListID = CustomerList(0).Id
            End If

            pOutAddObj.CustomerRef.Value = pOutInListID
            QBSetValRN(pOutAddObj.CustomerRef, pName, False, "")
        Else
            pOutAddObj.CustomerRef.Value = pOutInListID
        End If

        ' The "I" type selects an invoice. The resolved customer Id goes back to the caller
        ' through the ByRef pOutInListID.
        InvoiceAddSub = QBAPICommonSalesAddSub("I", pOutAddObj, pOutInListID, pName, pDate, pRefNo, False, pMemo, pCustomerMsg, pBAddrAR, pSAddrAR, pClass, pClassListID, Nothing, Nothing, _
                                        pDueDate, pShipDate, pShipMethod, Nothing, pPrintStat, pEmailStat, pAccntRec, pOutInAccntRecId, "", "", False, pEmailAddr, True, _
                                        pDepartment, pDepartmentId, True, pTerms, Nothing, UseCustTaxCode, pTaxCodeId, pTaxAmt, pTaxLetQBODo, pTaxIncludedStr, False, pDoTax, _
                                        Nothing, Nothing, Nothing, pTemplate, pTemplateListid, pPending, FormMainchkRefNoBlankOKChecked, pPONum, pRep, False, _
                                        Nothing, "", "", "", "", "", pTrackingNum, pAllowDupDocNum, pIncludeQueryParam, pAllowIPNPayment, True, True, True, pCFAR, pOutReason)
ExitFunction:
        fnDebug("Invoice Add sub Exit " & InvoiceAddSub & " " & pOutReason, 5, False, True, True, False, False)
        Exit Function

Err1:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Invoice Add Sub Err=" & Ern & " " & Erd
        ' Errors qbErrNotInVer, 438 and 1030 are skipped at the next statement, breaking into the
        ' debugger first under MyTesting.
        If Ern = qbErrNotInVer Or Ern = 438 OrElse Ern = 1030 Then
            If MyTesting = True Then Debugger.Break()
            Resume Next
        End If
        If MyTesting = True Then
            L = 0
            Debugger.Break()
            ' Under MyTesting, L = 0 after the break retries the failing statement. Any other
            ' value falls through to the report.
            If L = 0 Then Resume
        End If

        Msg = "Unable to complete Invoice add " & vbNewLine & Msg
        pOutReason = Msg
        DoErrorsNoReturnStd(Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
        ' A Cancel answer, read from the shared RetB, posts an abort message to the main form
        ' label. Either way the function ends returning False.
        If RetB = MsgBoxResult.Cancel Then
            formMainlblMsgText = "Operation aborted (AAQ38)"
        End If

    End Function

    ''' <summary>
    ''' Starts a sales request of type pType from the shared RequestMsgSet and passes it to
    ''' QBAPICommonSalesAddSub with only the header fields this routine accepts.
    ''' </summary>
    Public Function SalesCommonAddSub(ByVal pType As String, Optional ByVal pName As String = "", Optional ByVal pDate As String = "", _
                                        Optional ByRef pMemo As String = "", Optional ByVal pPending As String = "", _
                                        Optional ByRef pOutInListId As String = "", Optional ByVal pTemplate As String = "", _
                                            Optional ByRef pTemplateListid As String = "", Optional ByVal pShipMethod As String = "", _
                                            Optional ByVal pRep As String = "", Optional ByVal pClass As String = "", Optional ByRef pClassListID As String = "", _
                                            Optional ByVal pPONum As String = "", Optional ByRef pTerms As String = "", _
                                            Optional ByVal pRefNo As String = "", Optional ByVal pAllowBlankRefNO As Boolean = False, _
                                            Optional ByVal pSetToPrint As Boolean = False, Optional ByVal pSetToEmail As Boolean = False, _
                                            Optional ByVal pPrintStatus As String = "", Optional ByVal pEmailStatus As String = "", _
                                            Optional ByVal pCFAR() As String = Nothing, _
                                            Optional ByRef pOutReason As String = "") As Boolean

        Dim pCustomFieldListId As String
        Dim pCustomFieldName As String
        Dim i As Integer = 0
        Dim pCustomerListIndex As Integer
        Dim pAddObj
        Dim pPaymentStatus
        Dim pEmailStat As String
        Dim pPrintStat As String
        Dim pVendorCredit As Double
        Dim pVendorCreditStr As String = ""
        Dim pJobOutInListId As String
        Dim pCustListIndex As Integer
        Dim pRet As Boolean


        On Error GoTo Err1

        fnDebug("SalesCommon Add Sub " & pName, 5, False, True, True, False, False)


        pPrintStat = ""
        ' Print and email statuses follow the same precedence as in InvoiceAddSub: an explicit
        ' status first, then the boolean flag.
        If pPrintStatus <> "" Then
            pPrintStat = pPrintStatus
        ElseIf pSetToPrint = True Then
            pPrintStat = "NeedToPrint"
        End If

        pEmailStat = ""
        If pEmailStatus <> "" Then
            pEmailStat = pEmailStatus
        ElseIf pSetToEmail = True Then
            pEmailStat = "NeedToSend"
        End If

        'check connection
        Doing = "L"
        pPaymentStatus = pPending
        Call QBOpen("", True, False, "", False, True, "XML", "")
        On Error GoTo Err1
        pOutReason = ""

        ' The request object lives in the class-level SalesCommonAdd and is copied into TrnsAddObj
        ' at exit for other members to use.
        SalesCommonAdd = RequestMsgSet.AppendSalesCommonAddRq()

        ' With no Id, a new reference carries only the customer name. With neither name nor Id, no
        ' customer reference is set here.
        If pOutInListId = "" Then
            If pName <> "" Then
                With SalesCommonAdd
                    Dim x As Intuit.Ipp.Data.ReferenceType
                    x = New Intuit.Ipp.Data.ReferenceType
                    x.name = pName
                    .CustomerRef = x
                End With
            End If
        Else
            ' With an Id, only Value is assigned on the CustomerRef the request already holds.
            With SalesCommonAdd.CustomerRef
                .Value = pOutInListId
            End With
        End If

        ' The result of QBAPICommonSalesAddSub becomes this function's result.
        SalesCommonAddSub = QBAPICommonSalesAddSub(pType, SalesCommonAdd, pOutInListId, pName, pDate, pRefNo, False, pMemo, Nothing, Nothing, Nothing, pClass, pClassListID, Nothing, Nothing, _
           Nothing, Nothing, pShipMethod, Nothing, pPrintStat, pEmailStat, Nothing, Nothing, "", "", False, Nothing, True, _
           Nothing, Nothing, True, pTerms, Nothing, UseCustTaxCode, Nothing, 0D, False, "", False, True, _
           Nothing, Nothing, Nothing, pTemplate, pTemplateListid, pPending, FormMainchkRefNoBlankOKChecked, pPONum, pRep, True, _
           Nothing, "", "", "", "", "", "", False, Nothing, True, True, True, True, pCFAR, pOutReason)

' Reached after a normal call. The error path ends at End Function without updating TrnsAddObj.
Ex:
        TrnsAddObj = SalesCommonAdd
        Exit Function

Err1:
        Ern = Err.Number
        Erd = Err.Description

        Msg = "SalesCommon Add Sub Err=" & Ern & " " & Erd
        ' The same error numbers as in InvoiceAddSub are skipped here at the next statement.
        If Ern = qbErrNotInVer Or Ern = 438 Or Ern = 1030 Then
            If MyTesting = True Then Debugger.Break()
            Resume Next
        End If
        If MyTesting = True Then
            ' Under MyTesting, L picks the next step after the break: 0 retries, 1 returns at
            ' once, 2 resumes at the next statement.
            L = 0
            Debugger.Break()
            If L = 0 Then Resume
            If L = 1 Then Exit Function
            If L = 2 Then
                Resume Next
            End If
            i = i
        End If

        Msg = "Unable to complete SalesCommon add " & vbNewLine & Msg
        pOutReason = Msg
        DoErrorsNoReturnStd(Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
        If RetB = MsgBoxResult.Cancel Then
            formMainlblMsgText = "Operation aborted (AAQ38)"
        End If

    End Function

End Class
