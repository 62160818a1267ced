' Creates QuickBooks Online sales transactions and their lines. OrderAddSub adds whatever sales
' object it is given, after asking QBAPIV3Cl for its type, and InvoiceLineAddSub adds an invoice
' header when needed and then one sales line. The two share the class-level Doing flag: a
' successful header add sets it to "L", and InvoiceLineAddSub then skips creating another invoice
' and only appends the line. A caller therefore adds the header, or the first line, before the
' later lines. Yes/no text arguments are judged by their first character, and errors are logged
' and reported through CommonStubNew, with pOutReason carrying the message back.
Option Strict Off
Option Explicit On

Imports System

Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Exception

Imports Intuit.Ipp.LinqExtender
Imports Intuit.Ipp.QueryFilter
Imports System.Collections.Generic

Partial Public Class QBCommonCL

  ' Sales related objects


  Public Function OrderAddSub( _
  ByRef pOutInCommonSalesAddObj As Object, _
  Optional ByVal pName As String = "", _
  Optional ByVal pDate As String = "", _
  Optional ByVal pTxnDate As Date = #12:00:00 AM#, _
  Optional ByVal pMemo As String = "", _
  Optional pBAddrAR() As String = Nothing, _
  Optional pSAddrAR() As String = Nothing, _
  Optional ByVal pPending As String = "", _
  Optional ByRef pOutInListID As String = "", _
  Optional ByRef pTemplate As String = "", _
  Optional ByVal pTemplateListid As String = "", _
  Optional ByRef pShipMethod As String = "", _
  Optional ByVal pShipDate As String = "", _
  Optional ByVal pRep As String = "", _
  Optional ByVal pClass As String = "", _
  Optional ByRef pClassListID As String = "", _
  Optional ByVal pPONum As String = "", _
  Optional ByRef pTerms As String = "", _
  Optional ByVal pRefNo As String = "", _
  Optional pAllowBlankRefNO As Boolean = False, _
  Optional pAutoDoc As Boolean = False, _
  Optional ByVal pOther As String = "", _
  Optional ByVal pIsTaxIncluded As Boolean = False, _
  Optional ByVal pTaxCode As String = "", _
  Optional ByVal pTaxCodeId As String = "", _
  Optional pTaxAmt As Decimal = Nothing, _
  Optional ByVal pSetToPrint As Boolean = False, _
  Optional ByVal pSetToEmail As Boolean = False, _
  Optional ByVal pPrintStatus As String = "", _
  Optional ByVal pEmailStatus As String = "", _
  Optional ByVal pCustomerIsTaxable As Boolean = True, _
  Optional ByVal pPaymentMethod As String = "", _
  Optional ByRef pOutInPaymentMethodId As String = "", _
  Optional ByVal pAccntRec As String = "", _
  Optional ByRef pOutInAccntRecId As String = "", _
  Optional ByVal pDepositTo As String = "", _
  Optional ByRef pOutInDepositToId As String = "", _
  Optional ByVal pCustomerMsg As String = "", _
  Optional ByVal pDepartment As String = "", _
  Optional ByVal pDepartmentId As String = "", _
  Optional ByVal pTrackingNum As String = "", _
  Optional ByVal pAllowDupDocNum As Boolean = False, _
  Optional ByVal pIncludeQueryParam As List(Of String) = Nothing, _
  Optional ByVal pAllowIPNPayment As Boolean = True, _
  Optional ByVal pDueDate As String = "", _
  Optional pCFAR() As String = Nothing, _
  Optional ByRef pOutReason As String = "") As Boolean
    'add or sub a transaction

On Error GoTo L1:

    ' Cleared at entry so a message from an earlier call does not survive a successful add.
    pOutReason = ""

    Dim RefNo, PrintStatus, EmailStatus, ObjType As String
    CommonStubNew.fnDebug("Order Add Sub " & pName, 5, False, True, True, False, False)

    RefNo = pPending
    ' A missing object returns False with a reason and makes no API call.
    If pOutInCommonSalesAddObj Is Nothing Then
      pOutReason = "Add object is nothing "
      Exit Function
    End If

    ' The object's IPP type name is passed on as ObjType, so the common add routine knows which
    ' kind of sales object it has been given.
    ObjType = QBAPIV3Cl.GetIppObjType(pOutInCommonSalesAddObj)


    PrintStatus = ""
    EmailStatus = ""
    ' An explicit status string wins over the boolean flag. For example, pPrintStatus "" with
    ' pSetToPrint True gives "NeedToPrint", and with neither set the status stays empty.
    If (pPrintStatus <> "") Then
      PrintStatus = pPrintStatus
    ElseIf (pSetToPrint = True) Then
      PrintStatus = "NeedToPrint".ToString()
    End If
    If (pEmailStatus <> "") Then
      EmailStatus = pEmailStatus
    ElseIf (pSetToEmail = True) Then
      EmailStatus = "NeedToSend".ToString()
    End If

    ' The sales object and the ByRef Id arguments (transaction list ID, payment method, receivable
    ' and deposit accounts) are passed by reference, so QBAPICommonSalesAddSub can fill them for
    ' the caller.
    OrderAddSub = QBAPIV3Cl.QBAPICommonSalesAddSub(ObjType, pOutInCommonSalesAddObj, pOutInListID, pName, pDate, pRefNo, False, pMemo, pCustomerMsg, pBAddrAR, pSAddrAR, Nothing, Nothing, pPaymentMethod, pOutInPaymentMethodId, pDueDate, pShipDate, pShipMethod, Nothing, PrintStatus, EmailStatus, pAccntRec, pOutInAccntRecId, pDepositTo, pOutInDepositToId, False, Nothing, True, pDepartment, pDepartmentId, True, Nothing, Nothing, pTaxCode, pTaxCodeId, pTaxAmt, False, pIsTaxIncluded, False, True, Nothing, Nothing, Nothing, "", "", Nothing, False, pPONum, "", True, Nothing, "", "", "", "", "", pTrackingNum, pAllowDupDocNum, pIncludeQueryParam, pAllowIPNPayment, True, True, True, pCFAR, pOutReason)


    ' Doing = "L" tells InvoiceLineAddSub that a header now exists, so later calls add lines only.
    If OrderAddSub = True Then
      Doing = "L"
    End If

L0:
    Exit Function
L1:
    CommonStubNew.Ern = Err.Number : CommonStubNew.Erd = Err.Description
    CommonStubNew.Msg = "Order Add Sub Err=" & CommonStubNew.Ern & " " & CommonStubNew.Erd

    ' Error 438 (object does not support the member), 1030 and qbErrNotInVer are skipped, and
    ' execution resumes at the next statement.
    If CommonStubNew.Ern = qbErrNotInVer Or CommonStubNew.Ern = 438 Or CommonStubNew.Ern = 1030 Then Resume Next


    If MyTesting Then Debugger.Break() : Resume
    CommonStubNew.Msg = "Unable to complete Order add " & vbCrLf & CommonStubNew.Msg
    pOutReason = CommonStubNew.Msg
    CommonStubNew.DoErrorsNoReturnStd(CommonStubNew.Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
    If CommonStubNew.RetB = MsgBoxResult.Cancel Then CommonStubNew.formMainlblMsgText = "Operation aborted (AAQ38)"

    ' Leaving through L0 returns whatever was assigned before the error, which is False when the
    ' API call itself failed.
    Resume L0

  End Function

  Public Function InvoiceLineAddSub( _
    ByRef pName As String, _
    ByRef pLineAR As List(Of Line), _
    Optional ByVal pDate As String = "", _
    Optional ByVal pServiceDate As String = "", _
    Optional ByVal pSetToPrint As String = "", _
    Optional ByVal pSetToEmail As String = "", _
    Optional ByVal pItem As String = "", _
    Optional ByVal pIsTaxable As Boolean = True, _
    Optional ByVal pQty As String = "", _
    Optional ByVal pPrice As String = "", _
    Optional ByVal pAmt As String = "", _
    Optional ByVal pDesc As String = "", _
    Optional ByVal pUOM As String = "", _
    Optional ByVal pDoTax As Boolean = True, _
    Optional ByVal pPending As String = "", _
    Optional ByVal pShipMethod As String = "", _
    Optional ByVal pTemplate As String = "", _
    Optional ByVal pRep As String = "", _
    Optional ByVal pClass As String = "", _
    Optional ByVal pClassListID As String = "", _
    Optional ByVal pLineClass As String = "", _
    Optional ByVal pLineClassListID As String = "", _
    Optional ByVal pGroup As Boolean = False, _
    Optional ByVal pPONum As String = "", _
    Optional ByVal pMemo As String = "", _
    Optional ByRef pOutInListID As String = "", _
    Optional ByVal pBlanksOK As Boolean = False, _
    Optional ByVal pRefNo As String = "", _
    Optional ByVal pCFAR As Object = Nothing, _
    Optional ByRef pOutInItemListID As Object = "", _
    Optional ByVal pTaxCode As String = "", _
    Optional ByRef pOutInTaxCodeId As String = "", _
    Optional ByVal pInventorySite As String = "", _
    Optional ByVal pAllowBlankRefNO As Boolean = False, _
    Optional ByVal pAllowDups As Boolean = False, _
    Optional ByVal pTaxableStr As String = "", _
    Optional ByVal pAccntRec As String = "", _
    Optional ByRef pOutInAccntRecId As String = "", _
    Optional ByRef pBlankLine As Boolean = False, _
    Optional ByVal pAllowDupDocNum As Boolean = False, _
    Optional ByVal pIncludeQueryParam As List(Of String) = Nothing, _
    Optional ByRef pOutReason As String = "") _
  As Boolean
    ''add a transaction


    Dim Mystr As String = ""
    Dim pDumAddr1, pDumAddr2, pDumAddr3, pDumAddr4, pDumAddr5 As String

    pDumAddr1 = ""
    pDumAddr2 = ""
    pDumAddr3 = ""
    pDumAddr4 = ""
    pDumAddr5 = ""
    ' Starts as False so every early exit below reports failure unless the line is actually added.
    InvoiceLineAddSub = False

    On Error GoTo L8

    pOutReason = ""
    CommonStubNew.fnDebug("Invoice Line Add Sub entered " & pName & "," & pServiceDate & "," & pItem, 5, False, True, True, False, False)

    ' With no explicit tax code, a taxable string starting with Y, T or 1 in any case, such as
    ' "yes" or "true", selects QBAPIV3Cl.TaxCodeTaxDefault. "No" or "0" leaves the tax code empty.
    If (pTaxCode = "" AndAlso pTaxableStr <> "") Then
      If (pTaxableStr.ToUpper.StartsWith("Y") OrElse pTaxableStr.ToUpper.StartsWith("T") OrElse pTaxableStr.ToUpper.StartsWith("1")) Then
        pTaxCode = QBAPIV3Cl.TaxCodeTaxDefault
      End If

    End If
L1:
    Dim bb As Boolean


    ' Only the first character counts: "Yes", "1" or "true" set the print flag, and any other
    ' text, or an empty string, leaves bb False.
    If pSetToPrint <> "" Then
      Mystr = Left(pSetToPrint, 1).ToUpper
      bb = (Mystr = "Y" OrElse Mystr = "1" OrElse Mystr = "T")

    End If

    Dim SetToEmailBool As Boolean


    ' The same first-character rule turns the email text into SetToEmailBool.
    If pSetToEmail <> "" Then
      Mystr = Left(pSetToEmail, 1).ToUpper
      SetToEmailBool = (Mystr = "Y" OrElse Mystr = "1" OrElse Mystr = "T")

    End If


    'do adds for a sub

    ' doing L means an order was added, just add a line  if applicable
    If Doing <> "L" Then

      ' The header is built only when no header has been added yet, with InvoiceAdd passed as
      ' Nothing and the converted print and email flags passed along.
      Dim InvoiceAdd As Intuit.Ipp.Data.Invoice = Nothing


      If Not InvoiceAddSub(pName, _
      pDate, _
      "", _
      "", _
      pPending, _
      pOutInListID, _
      pTemplate, _
      "", _
      pShipMethod, _
      "", _
      pRep, _
      pClass, _
      pClassListID, _
      pPONum, _
      "", _
      pRefNo, _
      pAllowBlankRefNO, _
      bb, _
      SetToEmailBool, _
      "", _
      "", _
      Nothing, _
      Nothing, _
      InvoiceAdd, _
      True, _
      pAllowDups, _
      "", _
      "", _
      pAccntRec, _
      pOutInAccntRecId, _
      "", _
      "", _
      "", _
      0, _
      True, _
      "", _
      False, _
      Nothing, _
      pAllowDupDocNum, _
      pIncludeQueryParam, True, "", "", "", pOutReason) Then
        ' A header failure keeps the callee's reason behind a prefix and jumps to the exit log,
        ' returning False.
        pOutReason = "Invoice Add sub Failed " & pOutReason
        GoTo L7
      End If

    End If

    ' Set even when the header already existed, so every following call for this invoice adds
    ' lines only.
    Doing = "L"

    CommonStubNew.fnDebug("Invoice Line Add Sub  2 entered " & pName & "," & pDate & "," & pItem, 5, False, True, True, False, False)

    ' puts the item in the EI line
    ' remove quantity if exists and get updated list of EI lines

    ORItemRet = Nothing

    ' Adds the item line to pLineAR after clearing ORItemRet, so ORItemRet holds only this call's
    ' result. On failure the function returns False at once, with pOutReason as QBAPIAddSalesLine
    ' left it, and skips the exit log.
    If Not QBAPIV3Cl.QBAPIAddSalesLine(ORItemRet, _
      pLineAR, _
    pItem, _
    pOutInItemListID, _
    pDesc, _
    pPrice, _
    pQty, _
    pAmt, _
      Nothing, _
    pTaxCode, pOutInTaxCodeId, "", pServiceDate, pLineClass, pLineClassListID, Nothing, Nothing, Nothing, Nothing, False, pOutReason) Then
      Exit Function
    End If

    CommonStubNew.WhereAt = "ILAS, no qty DEs "
    ' Custom-field data is applied only when line custom fields are not flagged as unsupported and
    ' pCFAR is supplied.
    If bQBLineDEsNotSupported = False Then ' because of problems with extended error catch cant disable lines
      If Not IsNothing(pCFAR) Then
        QBCustomerFields.DEAddSub(InvoiceLineAdd, pCFAR, "")
      End If
    End If

    InvoiceLineAddSub = True
L7:
    ' Logged on the success path and after a header failure or a reported error, together with the
    ' quantity text.
    CommonStubNew.fnDebug("Invoice Line Add Sub Exit " & InvoiceLineAddSub & " " & pOutReason & " MIC=" & pQty, 5, False, True, True, False, False)

    Exit Function

L8:
    CommonStubNew.Ern = Err.Number : CommonStubNew.Erd = Err.Description
    CommonStubNew.Msg = "Invoice Add Line Sub Err=" & CommonStubNew.Ern & " " & CommonStubNew.Erd
    ' 438 and qbErrNotInVer are skipped by resuming at the next statement, after a debugger stop
    ' when testing.
    If CommonStubNew.Ern = qbErrNotInVer Or CommonStubNew.Ern = 438 Then
      If MyTesting Then Debugger.Break()
      Resume Next

    End If

    If MyTesting Then

      ' L is reset to 0 before the break so it can be changed in the debugger: 0 retries the
      ' failing statement, 1 returns False, and 2 resumes at the next statement.
      CommonStubNew.L = 0
      Debugger.Break()
      If CommonStubNew.L = 0 Then Resume
      If CommonStubNew.L = 1 Then Return False Else If CommonStubNew.L = 2 Then Resume Next
    End If

    CommonStubNew.Msg = "Unable to complete Invoice Line Add " & vbCrLf & CommonStubNew.Msg
    pOutReason = CommonStubNew.Msg
    pOutReason = CommonStubNew.Msg
    CommonStubNew.DoErrorsNoReturnStd(CommonStubNew.Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
    If CommonStubNew.RetB = MsgBoxResult.Cancel Then
      CommonStubNew.formMainlblMsgText = "Operation aborted (ILA38)"

    End If

    ' Ends at L7, which logs and returns False unless the error came after InvoiceLineAddSub was
    ' set True.
    Resume L7


  End Function


End Class
