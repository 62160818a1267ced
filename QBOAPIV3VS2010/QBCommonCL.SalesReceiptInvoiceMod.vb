' Interprets request status codes and modifies existing sales receipts and invoices.
' CheckIfNotInList reads the shared StatusMessage to decide whether a failed request named a
' missing customer or item, so the caller can add it; otherwise it reports the error. Both Mod
' functions clear RequestMsgSet, append one modification request, set Id and SyncToken, and fill
' only the fields given. They validate dates into the shared DT, then send with qbDoRequest.
' InvoiceModSub can also leave the request built but unsent.
Imports System.ComponentModel

Partial Public Class QBCommonCL

    'QBO items

    Function CheckIfNotInList(ByVal pStatusCode As Integer, _
                              Optional ByVal pStatusMessage As String = "", _
                              Optional ByVal pAddItem As Boolean = True, _
                              Optional ByVal pItemNotFoundAsk As Boolean = False, _
                              Optional ByVal pAddCustomer As Boolean = True, _
                              Optional ByRef pReportErr As Object = False, _
                              Optional ByRef pOutReason As String = "") _
                              As Boolean

        ' Returns True only in the two not-in-list cases the caller allows to be added; every
        ' other path returns False.
        CheckIfNotInList = False
        Dim lMsg As String = "Check If Not In List "
        fnDebug(lMsg, 5, False, True, True, False, False)

        ' For this code, the lower-cased StatusMessage is matched against "invalid reference to "
        ' plus AccntAp in lower case, followed by "customer" or "item".
        If pStatusCode = 3140 Then
            If InStr(LCase(StatusMessage), "invalid reference to " & LCase(AccntAp) & " customer") > 0 Then
                ' A missing customer counts only when the message also says it does not exist in
                ' the list.
                If InStr(LCase(StatusMessage), "does not exist in the list") > 0 Then 'like a name on a memo but no name listed

                    If pAddCustomer Then 'Add
                        CheckIfNotInList = True
                    End If
                End If
            ElseIf InStr(LCase(StatusMessage), "invalid reference to " & LCase(AccntAp) & " item") > 0 Then
                ' pItemNotFoundAsk alone also returns True, even when pAddItem is False.
                If pAddItem Or pItemNotFoundAsk Then 'Add
                    CheckIfNotInList = True
                End If
            Else
                ' Any other message is reported with InCnt as the record number. pReportErr is an
                ' Object, so it must convert to Boolean here.
                Msg = StatusMessage & vbCrLf & "Rec#=" & InCnt
                If pReportErr Then 'Add 
                    pOutReason = Msg

                    DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
                    ' Cancel sets the status text and returns False; Yes and No also end with
                    ' False.
                    If RetB = vbCancel Then
                        formMainlblMsgText = "Operation Canceled (229AA)"
                        CheckIfNotInList = False
                        Exit Function
                    End If
                Else
                    lMsg = "Check If Not In List " & Msg
                    fnDebug(lMsg, 5, False, True, True, False, False)
                End If
            End If
        Else

            ' For other status codes, the full request and response XML are logged before the same
            ' reporting step.
            fnDebug(RequestMsgSet.ToXMLString, 5, False, True, True, False, False)
            fnDebug(ResponseMsgSet.ToXMLString, 5, False, True, True, False, False)
            If 1 = 1 Then
                Msg = StatusMessage & vbCrLf & "Rec#=" & InCnt
                If pReportErr Then
                    pOutReason = Msg
                    DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
                    If RetB = vbCancel Then
                        formMainlblMsgText = "Operation Canceled (229DF)"
                        CheckIfNotInList = False
                        Exit Function
                    End If
                Else
                    lMsg = "Check If Not In List (2) " & Msg
                    fnDebug(lMsg, 5, False, True, True, False, False)
                End If
            End If

        End If

    End Function

    ''' <summary>
    ''' Sends one SalesReceipt modification and returns qbDoRequest's result. An invalid date
    ''' returns False before anything is sent.
    ''' </summary>
    Public Function SalesReceiptModSub(ByRef pTxnID As String, ByRef pEditSeq As String, Optional ByRef pShipVia As String = "", _
     Optional ByRef pPending As String = "", Optional ByRef pDate As String = "", _
     Optional ByRef pShipDate As String = "", Optional ByRef pRep As String = "", _
      Optional ByRef pClass As String = "", _
     Optional ByRef pClassListID As String = "", _
       Optional ByRef pMemo As String = "", Optional ByRef pFOB As String = "", _
      Optional ByRef pPO As String = "", Optional ByRef pOther As String = "", _
     Optional ByVal pBlanksOK As Boolean = False, _
       Optional ByRef pOutReason As String = "") As Boolean

        Dim lMsg As String

        On Error GoTo TrapErr

        pOutReason = ""

        fnDebug("SalesReceipt Mod sub entered " & pTxnID & "/" & pEditSeq, 5, False, True, True, False, False)

        QBOpen("", True, False, "", False, True, "XML", "")
        ' Clears pending requests so the send below carries only this modification.
        RequestMsgSet.ClearRequests()
        SalesReceiptMod = RequestMsgSet.AppendSalesReceiptModRq

        ' SyncToken takes the edit sequence from an earlier read of this receipt.
        SalesReceiptMod.Id = pTxnID
        SalesReceiptMod.SyncToken = pEditSeq

        With SalesReceiptMod
            QBAPIV3Cl.QBSetValRN(.ShipMethodRef, pShipVia, pBlanksOK, "")
        End With

        CheckClass(pClass, "")
        ' A class ListID takes precedence over the name. CheckClass still runs on the name first.
        If Len(pClassListID) > 0 Then
            QBSetVal(SalesReceiptMod.ClassRef.Value, pClassListID, False, False, False, True, False, "")
        Else
            QBAPIV3Cl.QBSetValRN(SalesReceiptMod.ClassRef, pClass, pBlanksOK, "")
        End If


        With SalesReceiptMod
            ' Each date is set only when given. TryParse into DT checks it, and a bad date appends
            ' to lblMsgText, sets pOutReason and returns False. The receipt receives the original
            ' string, not DT.
            If aIsNotNil(pShipDate) Then
                If Date.TryParse(pShipDate, DT) = False Then
                    lblMsgText &= "Invalid Ship Date " & pShipDate
                    pOutReason = "Invalid ShipDate " & pShipDate
                    SalesReceiptModSub = False
                    Exit Function
                End If
                QBSetVal(.ShipDate, pShipDate, pBlanksOK, False, False, True, False, "")
                .ShipDateSpecified = True
            End If

            If aIsNotNil(pDate) Then
                If Date.TryParse(pDate, DT) = False Then
                    lblMsgText &= "Invalid TxnDate " & pDate
                    pOutReason = "Invalid date " & pDate
                    SalesReceiptModSub = False
                    Exit Function
                End If
                QBSetVal(.TxnDate, pDate, pBlanksOK, False, False, True, False, "")
                .TxnDateSpecified = True
            End If
        End With

        QBSetVal(SalesReceiptMod.FOB, pFOB, pBlanksOK, False, False, True, False, "")
        QBSetVal(SalesReceiptMod.PrivateNote, pMemo, pBlanksOK, False, False, True, False, "")
        QBSetVal(SalesReceiptMod.PONumber, pPO, pBlanksOK, False, False, True, False, "")

        SalesReceiptModSub = qbDoRequest("SalesReceipt Mod", False, Nothing, Nothing, False, True, Nothing, False, False, False, "", "", "", False, False, False, "")

ExitFunc:
        lMsg = "SalesReceipt Mod sub Exit " & SalesReceiptModSub & " " & pOutReason
        fnDebug(lMsg, 5, False, True, True, False, False)


        Exit Function

TrapErr:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "SalesReceipt Mod Sub Err=" & Ern & " " & Erd
        ' 1030, qbErrNotInVer and 438 skip the failing statement and building the request
        ' continues.
        Select Case Ern
            Case 1030, qbErrNotInVer, 438  'already have 1030
                Resume Next
        End Select
        If MyTesting Then
            Debugger.Break()
            Resume
        End If

        pOutReason = Msg
        ' Cancel sets the status text. ExitFunc then logs and returns the current result, which is
        ' False if qbDoRequest had not returned.
        DoErrorsNoReturnStdCancel(Msg, ErrorToString(), "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
        If RetB = vbCancel Then
            formMainlblMsgText = "Operation Canceled (IMS2829)"
        End If

        Resume ExitFunc

    End Function

    ''' <summary>
    ''' Follows the same steps as SalesReceiptModSub, applied to an invoice.
    ''' </summary>
    Function InvoiceModSub(ByRef pTxnID As String, _
 ByRef pEditSeq As String, _
 Optional ByRef pShipVia As String = "", _
 Optional ByRef pPending As String = "", _
 Optional ByRef pDate As String = "", _
 Optional ByRef pShipDate As String = "", _
 Optional ByRef pRep As String = "", _
 Optional ByRef pClass As String = "", _
 Optional ByRef pClassListID As String = "", _
 Optional ByRef pMemo As String = "", _
 Optional ByRef pFOB As String = "", _
 Optional ByRef pPO As String = "", _
 Optional ByRef pOther As String = "", _
 Optional ByVal pBlanksOK As Boolean = False, _
 Optional ByVal pDoNow As Boolean = True, _
 Optional ByVal pSetCredit As Boolean = False, _
 Optional ByVal pCreditAmt As Double = 0.0, _
 Optional ByVal pCreditTxnID As String = "", _
 Optional ByRef pOutReason As String = "" _
 ) As Boolean

        Dim lMsg As String

        On Error GoTo TrapErr

        InvoiceModSub = False
        pOutReason = ""

        fnDebug("Invoice Mod sub entered " & pTxnID & "/" & pEditSeq & " DoNow=" & pDoNow, 5, False, True, True, False, False)

        QBOpen("", True, False, "", False, True, "XML", "")
        RequestMsgSet.ClearRequests()
        InvoiceMod = RequestMsgSet.AppendInvoiceModRq
        With InvoiceMod
            .Id = pTxnID
            .SyncToken = pEditSeq

            If 1 = 1 Or (DoingQBOE = False) Then
                QBAPIV3Cl.QBSetValRN(.ShipMethodRef, pShipVia, pBlanksOK, "")
            End If
        End With

        CheckClass(pClass, "")
        If Len(pClassListID) > 0 Then
            QBSetVal(InvoiceMod.ClassRef.Value, pClassListID, False, False, False, True, False, "")
        Else
            With InvoiceMod
                QBAPIV3Cl.QBSetValRN(.ClassRef, pClass, pBlanksOK, "")
            End With
        End If

        With InvoiceMod
            If aIsNotNil(pShipDate) Then
                If Date.TryParse(pShipDate, DT) = False Then
                    lblMsgText &= "Invalid Ship Date " & pShipDate
                    pOutReason = "Invalid ShipDate " & pShipDate
                    InvoiceModSub = False
                    Exit Function
                End If
                ' Writes the parsed DT, whereas the sales receipt writes the original text.
                QBSetVal(.ShipDate, DT, pBlanksOK, False, False, True, False, "")
                .ShipDateSpecified = True
            End If

            If aIsNotNil(pDate) Then
                If Date.TryParse(pDate, DT) = False Then
                    lblMsgText &= "Invalid TxnDate " & pDate
                    pOutReason = "Invalid date " & pDate
                    InvoiceModSub = False
                    Exit Function
                End If
                QBSetVal(.TxnDate, DT, pBlanksOK, False, False, True, False, "")
                .TxnDateSpecified = True
            End If
        End With

        With InvoiceMod
            QBSetVal(.FOB, pFOB, pBlanksOK, False, False, True, False, "")
            QBSetVal(.PrivateNote, pMemo, pBlanksOK, False, False, True, False, "")
            QBSetVal(.PONumber, pPO, pBlanksOK, False, False, True, False, "")
        End With

        ' With pDoNow False, the request stays unsent in RequestMsgSet and the result is True. Any
        ' later Mod call clears RequestMsgSet on entry, discarding it.
        If pDoNow Then
            InvoiceModSub = qbDoRequest("Invoice Mod", False, Nothing, Nothing, False, True, Nothing, False, False, False, "", "", "", False, False, False, "")
        Else
            InvoiceModSub = True
        End If

ExitFunc:
        lMsg = "Invoice Mod sub Exit " & InvoiceModSub & " " & pOutReason
        fnDebug(lMsg, 5, False, True, True, False, False)


        Exit Function

TrapErr:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Invoice Mod Sub Err=" & Ern & " " & Erd
        Select Case Ern
            Case 1030, qbErrNotInVer, 438  'already have 1030
                Resume Next
        End Select
        If MyTesting Then
            Debugger.Break()
            Resume
        End If

        pOutReason = Msg
        DoErrorsNoReturnStdCancel(Msg, ErrorToString(), "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
        If RetB = vbCancel Then
            formMainlblMsgText = "Operation Canceled (IMS2829)"
        End If

        Resume ExitFunc

    End Function


End Class
