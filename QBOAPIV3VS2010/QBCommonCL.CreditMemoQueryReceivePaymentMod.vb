' Looks up credit memos and updates received payments through shared request objects and shared
' error state. The credit memo query forwards its filters to QBAPICreditMemoQuerySub and keeps the
' result list in the shared CreditMemoRetList. It can also copy that list into a VB Collection.
' The payment update builds a modify request carrying the payment's Id and SyncToken, sets the
' date, payment method and note, and sends it with qbDoRequest. Both log entry and exit with
' fnDebug and report errors through the shared error routines.
Partial Public Class QBCommonCL


    Public Function CreditMemoQuerySub(Optional ByVal pName As String = "", Optional ByVal pRefNo As String = "", Optional _
                                       ByVal pGetLines As Boolean = True, Optional ByVal pShipMeth As String = "", Optional ByVal pTxnID As String = "", Optional ByVal pGetLinked As Boolean = True, Optional ByVal pFromTxnDate As String = "", _
                                       Optional ByVal pToTxnDate As String = "", _
                                       Optional ByVal pPending As String = "", _
                                       Optional ByVal pFromModDate As String = "", _
                                       Optional ByVal pFromModTime As String = "", _
                                       Optional ByVal pToModDate As String = "", _
                                       Optional ByVal pToModTime As String = "", _
                                       Optional ByRef pColLines As Microsoft.VisualBasic.Collection = Nothing, Optional ByRef pCol As Microsoft.VisualBasic.Collection = Nothing, _
                                       Optional ByVal pUseIteration As Boolean = True, Optional ByVal pIterationMax As Integer = 500, _
                                       Optional ByRef pOutRetObj As Intuit.Ipp.Data.CreditMemo = Nothing, Optional ByVal pListID As String = "", _
                                       Optional ByVal pWithChildren As Boolean = False, Optional ByVal pDoCollection As Boolean = False, Optional ByVal pPaidStatus As enPaidStatus = enPaidStatus.psAll, Optional ByVal pTxnIDAR As String() = Nothing, Optional ByRef pOutTxnID As String = "", _
                                       Optional ByRef pOutEditSequence As String = "", _
                                       Optional ByVal pOpenedStr As String = "", _
                                       Optional ByRef pOutReason As String = "") As Boolean
        Dim tCt As Intuit.Ipp.Data.CreditMemo
        Dim tB As Boolean

        On Error GoTo ErrHandler
        ' Outputs are cleared first, so a failed or empty query does not hand back values from an
        ' earlier call.
        pOutReason = ""
        pOutTxnID = ""
        pOutEditSequence = ""
        pOutRetObj = Nothing
        pCol = Nothing

        Call fnDebug("CreditMemo Query Sub " & pName & ", " & pRefNo & ", " & pFromTxnDate & "-" & pToTxnDate & ", " & MyTesting)

        WhereAt = "IQS,  Entry "


        QBOpen()

        ' pOutRetObj is passed as Nothing here, so the caller's pOutRetObj stays Nothing after the
        ' query.
        CreditMemoRetList = QBAPIV3Cl.QBAPICreditMemoQuerySub(pName:=pName, pId:=pTxnID, pDocNum:=pRefNo, pTxnDateFrom:=pFromTxnDate, pTxnDateTo:=pToTxnDate, pModDateFrom:=pFromModDate, pModTimeFrom:=pFromModTime, pModDateTo:=pToModDate, pModTimeTo:=pToModTime, pIDAR:=pTxnIDAR, pOutID:=pOutTxnID, pOutSyncToken:=pOutEditSequence, pOutRetObj:=Nothing, pOpenStr:=pOpenedStr, pOutReason:=pOutReason)

        ' Success means at least one credit memo came back. A Nothing or empty list gives False
        ' even when no error occurred.
        tB = Not CommonStubNew.aIsNothingOrEmpty(CreditMemoRetList)
        If tB Then

            ' The collection is built only on request; otherwise pCol stays Nothing as set above.
            If pDoCollection = True Then
                pCol = New Microsoft.VisualBasic.Collection
                For Each tCt In CreditMemoRetList
                    pCol.Add(tCt)
                Next
            End If

        End If

Exit_Renamed:
        Call fnDebug("CreditMemo Query Sub Exit " & tB & " " & pOutReason)

        CreditMemoQuerySub = tB

        Exit Function


ErrHandler:

        Ern = Err.Number
        Erd = Err.Description
        Msg = "CreditMemo Query Sub Exit Err=" & Ern & " " & Erd & " " & WhereAt

        ' In testing the debugger stops and Resume retries the failing statement.
        If MyTesting = True Then Stop : Resume
        ' The request and response message sets are logged as XML when they exist, and a
        ' placeholder line is logged when they do not.
        If RequestMsgSetQ IsNot Nothing Then Call fnDebug("CreditMemo Query Sub Request " & RequestMsgSetQ.ToXMLString()) Else Call fnDebug("CreditMemo Query Sub Request Nothing")
        If ResponseMsgSetQ IsNot Nothing Then Call fnDebug("CreditMemo Query Sub Resposne " & ResponseMsgSetQ.ToXMLString()) Else Call fnDebug("CreditMemo Query Sub Resposne Nothing")
        pOutReason = Msg
        pOutReason = Msg
        Call DoErrorsNoReturn(Msg, "ERROR" & vbTab & Msg)
        ' Returns through Exit_Renamed with tB as it stood when the error was raised, so an error
        ' before the list check gives False.
        Resume Exit_Renamed

    End Function

    '-----------------------------------------------------------------------------
    Public Function ReceivePaymentModSub(ByRef pTxnID As String, _
                                         ByRef pEditSeq As String, _
                                         Optional ByRef pDate As String = "", _
                                         Optional ByRef pPaymentMethod As String = "", _
                                         Optional ByRef pMemo As String = "", _
                                         Optional ByRef pFOB As String = "", _
                                         Optional ByRef pPO As String = "", _
                                         Optional ByRef pOther As String = "", _
                                         Optional ByVal pBlanksOK As Boolean = False, _
                                         Optional ByVal pAppliedTxnID As String = "", _
                                         Optional ByVal pAppliedAmtStr As String = "", _
                                         Optional ByRef pOutReason As String = "") As Boolean

        On Error GoTo ErrHandler

        Dim tB As Boolean
        Dim i As Integer = 0
        Dim tS As String = ""

        pOutReason = ""

        Call fnDebug("ReceivePayment Mod sub entered " & pTxnID & "/" & pEditSeq)

        Call QBOpen()
        ' The shared request set is cleared, so only this modify request is sent.
        RequestMsgSet.ClearRequests()
        ReceivePaymentMod = RequestMsgSet.AppendReceivePaymentModRq()

        ' Id selects the payment to change, and SyncToken carries the edit sequence the caller
        ' holds for it.
        ReceivePaymentMod.Id = pTxnID
        ReceivePaymentMod.SyncToken = pEditSeq

        ' The Else belongs to the inner If. A date that is given but does not parse returns early
        ' with tB still False and a reason. A valid date is stored, and TxnDateSpecified is set so
        ' the serializer includes it. An empty date leaves TxnDate unset.
        If aIsNotNil(pDate) Then If Date.TryParse(pDate, Dt) = False _
        Then lblMsgText = lblMsgText & "Invalid TxnDate " & pDate : pOutReason = "Invalid date " & pDate : Return tB _
        Else Call QBSetVal(ReceivePaymentMod.TxnDate, Dt, pBlanksOK) : ReceivePaymentMod.TxnDateSpecified = True

        Call QBSetVal(ReceivePaymentMod.PaymentMethodRef, pPaymentMethod, pBlanksOK)


        Call QBSetVal(ReceivePaymentMod.PrivateNote, pMemo, pBlanksOK)


        ' qbDoRequest sends the built request, and its Boolean result becomes the function result.
        tB = qbDoRequest("ReceivePayment Mod", False, Nothing, Nothing, False, True, Nothing, False, False, False, "", "", "", False, False, False, "")
Exit_Renamed:

        Call fnDebug("ReceivePayment Mod sub Exit " & tB & " " & pOutReason)

        Return tB

ErrHandler:

        Ern = Err.Number
        Erd = Err.Description
        Msg = "ReceivePayment Mod Sub Err=" & Ern & " " & Erd
        ' Errors 1030, qbErrNotInVer and 438 are passed over, so the rest of the request is still
        ' built and sent.
        If Ern = 1030 Or Ern = qbErrNotInVer Or Ern = 438 Then Resume Next
        If MyTesting Then Stop : Resume
        pOutReason = Msg
        Call DoErrorsNoReturnStdCancel(Msg, ErrorToString(), "Hit YES to continue, NO to terminate, Cancel to STOP process")

        ' Cancel only changes the status text; the function still returns tB through Exit_Renamed.
        If RetB = MsgBoxResult.Cancel Then formMainlblMsgText = "Operation Canceled (IMS2829)"
        Resume Exit_Renamed

    End Function

End Class
