' Sends one request to the QuickBooks session manager, either as a message-set object or as raw
' XML, and turns the response statuses into a True or False result. After a lock error it retries
' if the user asks. Input comes from the pXML argument, the class field RequestMsgSetTempXML or
' the class RequestMsgSet. Results land in out parameters and in shared fields such as
' ResponseMsgSet, StatusCode, StatusMessage, TxnId, ListID and EditSequence. User choices arrive
' through RetB, and bStop cancels the call before anything is sent. Errors raised while sending go
' to ErrHandler, which handles a few error numbers specially and reports the rest.
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.LinqExtender
Imports DevDefined.OAuth.Framework
Imports System.Web

Partial Public Class QBCommonCL

#Region "QuickBooks Variables"


#End Region

#Region "qbXMLFunctions"

    ''' <summary>
    ''' Ret starts False and becomes True only after a response passes the status check. A Nothing
    ''' response set, a Nothing response list or an empty list all return False.
    ''' </summary>
    Public Function qbDoRequest(Optional ByVal pID As String = "", Optional ByVal pGetLines As Boolean = False, Optional ByVal pRequestMsgSet As Object = Nothing, Optional ByVal pResponseMsgSet As Object = Nothing, Optional ByVal pClearDoing As Boolean = False, Optional ByRef pReportErr As Boolean = True, Optional ByRef pCollection As Collection = Nothing, Optional ByVal pRetry As Boolean = False, Optional ByRef pIgnoreNotInList As Boolean = False, Optional ByVal pReportStandErr As Boolean = False, Optional ByVal pXML As String = "", Optional ByRef pOutTxnID As String = "", Optional ByRef pOutEditSequence As String = "", Optional ByVal formSpecialchkRepSpecCharsB4DoChecked As Boolean = False, Optional ByVal formSpecialchkRepSpecCharsChecked As Boolean = False, Optional ByVal frmSpecialchkRepAllSpecCharsChecked As Boolean = False, Optional ByRef pOutReason As String = "") As Boolean
        'If any QuickBooks errors occur, this routine will inform the user and return False
        Dim tErr As Object
        Dim Ret As Boolean
        Dim V As String
        Dim Tmp As Boolean
        Dim TryCnt As Short
        Dim RC As Integer = 0
        Dim aRC As Integer = 0
        Dim bRC As Integer = 0
        Dim cRC As Integer = 0
        Dim lRC As Integer = 0
        On Error GoTo ErrHandler
        Dim tErrorDetail
        Dim MyRequestXML As String
        Dim ct As Boolean
        Dim TopError As Object = Nothing
        pOutTxnID = ""
        pOutEditSequence = ""
        MyRequestXML = RequestMsgSetTempXML
        pOutReason = ""
        ' RetB is reset so that a prompt answer from an earlier call cannot steer this one; it is
        ' set to 2 when the user has cancelled.
        RetB = 1
        Msg = ""
        Dim RespXML As Object
        Dim r As Integer
        Dim s As String = ""
        If pXML <> "" Then
            s = s & vbCrLf & "p XML=" & pXML
        End If
        If MyRequestXML <> "" Then
            s = s & vbCrLf & "My XML=" & MyRequestXML
        End If
        fnDebug("QuickBooks Do Request entered " & pID & s & " OrderId=" & OrderIdStr, 5, False, True, True, False, False)
        s = ""
        Dim SendXML As String
        Dim Doit As Boolean
        Tmp = False
        If pClearDoing Then Doing = ""
        ' A pending stop request returns False with RetB = 2 before anything is sent.
        If bStop Then
            bStopIgnore = False
            RetB = 2
            formMainlblMsgText = "User Cancelled (QDR003038)"
            GoTo ExitPoint
        End If
        If DoingQBOE AndAlso QBOpenTimer > 0 AndAlso QBOpenTime <> DateNull Then
            On Error Resume Next
            D3 = Timer - QBOpenTimer
            D = DateDiff(DateInterval.Minute, Now(), QBOpenTime)
            On Error GoTo ErrHandler
            D2 = 0
            If D2 > 0 Then
                If D2 > 0 Then
                    If D > D2 OrElse (D3 > (D2 * 3600) AndAlso D3 > 0) Then
                        fnDebug("QuickBooks Do Request - QuickBooks Online max time - reconnecting ", 5, False, True, True, False, False)

                        Call QBClose(False, "")
                        Call QBOpen("", True, False, "", True, True, "XML", "")
                    End If
                End If
            End If
        End If

        ' The caller's message set replaces the class RequestMsgSet when one is passed.
        Dim tempRequestMsgSet As Object = RequestMsgSet
        If Not IsNothing(pRequestMsgSet) Then
            tempRequestMsgSet = pRequestMsgSet
        End If
        tErrorDetail = Nothing

        ct = False

        V = vbCrLf & "above error from " & AccntAp & " Fix first then then hit Yes to Retry, No to Skip, Cancel to stop the import"
        ' When lines are requested, the target collection is emptied first: the caller's
        ' collection if given, otherwise InvoiceLineCollection.
        If pGetLines Then
            If pCollection IsNot Nothing Then
                CollectionClear(pCollection)
            Else
                CollectionClear(InvoiceLineCollection)
            End If
        End If
        Doit = True
        Do While (True)

            TryCnt += 1 ' Total retries
            If bStop Then
                bStopIgnore = False
                RetB = 2
                Exit Do
            End If

            ' After 16 attempts the error is reported and the loop ends with Ret still False. In
            ' testing mode, Stop allows the loop to continue past the cap.
            If TryCnt > 16 Then
                Msg = "QuickBooks Do Request - Max Number of retries per request reached"
                pOutReason = Msg
                DoErrorsNoReturnStd(Msg, "ERROR", "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
                If Not MyTesting Then Exit Do
                Stop
            End If

            ' Get the XML the routine provided
            If MyRequestXML = "" Then MyRequestXML = pXML

            ' The send mode is chosen in order: the special-character options send an XML string,
            ' either the buffer or the serialized message set; otherwise buffered XML is sent as
            ' is; otherwise the message-set object is sent.
            If formSpecialchkRepSpecCharsB4DoChecked AndAlso (formSpecialchkRepSpecCharsChecked OrElse frmSpecialchkRepAllSpecCharsChecked) AndAlso Doit Then
                RespXML = Nothing
                If MyRequestXML <> "" Then SendXML = MyRequestXML Else SendXML = tempRequestMsgSet.ToXMLString()
                fnDebug("QuickBooks Do Request - Doing the Request XML string " & SendXML, 5, False, True, True, False, False)
                pResponseMsgSet = QBSessionManager.DoRequestsFromXMLString(SendXML)
            ElseIf MyRequestXML <> "" Then
                fnDebug("QuickBooks Do Request Using my XML" & MyRequestXML, 5, False, True, True, False, False)
                pResponseMsgSet = QBSessionManager.DoRequestsFromXMLString(MyRequestXML)
            Else
                fnDebug("QuickBooks Do Request - Doing the Request FC ", 5, False, True, True, False, False)
                pResponseMsgSet = QBSessionManager.DoRequests(tempRequestMsgSet)
            End If

            ' The shared ResponseMsgSet is updated only when the class request set was used, so a
            ' caller-supplied set leaves it untouched.
            If Not IsNothing(pRequestMsgSet) Then
                RC = RC
            Else
                ResponseMsgSet = pResponseMsgSet
            End If
            fnDebug("QuickBooks Do Request - return ", 5, False, True, True, False, False)

            Msg = ""

            If pResponseMsgSet Is Nothing Then
                fnDebug("QuickBooks Do Request Response Msg Set Is Nothing ", 5, False, True, True, False, False)
                If tempRequestMsgSet Is Nothing Then
                    fnDebug("QuickBooks Do Request - Request Msg Set is nothing ", 5, False, True, True, False, False)
                End If
            Else
                If pResponseMsgSet.ResponseList Is Nothing Then
                    fnDebug("QuickBooks Do Request Response List Is Nothing ", 5, False, True, True, False, False)

                    pOutReason = "QuickBooks Do Request Response List Is Nothing "


                Else
                    ' Each response in order overwrites the shared status fields and pOutReason,
                    ' so after the loop they describe the last response processed. TopError keeps
                    ' the first response.
                    For r = 0 To pResponseMsgSet.ResponseList.Count - 1
                        Response = pResponseMsgSet.ResponseList(r)
                        RespXML = Response
                        If TopError Is Nothing Then TopError = Response
                        StatusCode = Response.StatusCode
                        StatusMessage = Response.StatusMessage
                        StatusSeverity = Response.StatusSeverity
                        fnDebug("QuickBooks Do Request - After the request " & Msg, 5, False, True, True, False, False)
                        Msg = pID & " Status: Code = " & CStr(Response.StatusCode) & ", Message = " & StatusMessage & ", Severity = " & Response.StatusSeverity & vbCrLf & "Name=" & TheName & ", OrderID=" & OrderIdStr & " Rec#=" & InCntWorkingOn
                        pOutReason = Msg
                        fnDebug("QuickBooks Do Request - After the request " & Msg, 5, False, True, True, False, False)
                        tErrorDetail = Response.Detail
                        Dim StatMsg As String = ""
                        Dim ti As String = ""

                        If StatusCode = 530 AndAlso DoingQBOE Then ' QuickBooks Online timed-out sometime after BILLPMT or after BILL
                            fnDebug("QuickBooks DO, QuickBooks Online 530 changing to 0 ", 5, False, True, True, False, False)
                            StatusCode = 0
                        ElseIf StatusCode <> 0 AndAlso Response.StatusSeverity <> "Info" AndAlso StatusCode <> 530 Then
                            Ret = False
                            fnDebug(Msg, 5, False, True, True, False, False)
                            If pResponseMsgSet IsNot Nothing Then ' if we are in this routine and this happens something is wrong
                            Else
                                fnDebug("pResponseXML is nothing ", 5, False, True, True, False, False)
                            End If
                            ' When pReportErr is False, no prompt is shown; the method returns
                            ' False and the caller handles the error.
                            If pReportErr Then ' if the user doesn't want it reported, return false and let the caller handle the error
                                Dim s6 As String = QBGetEnglishMsg(StatusMessage, StatusCode, "", 0, "", False, "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, -8, "")
                                If s6 <> "" Then Msg = pID & " " & s6
                                If InStr(LCase(StatusMessage), " negative ") Then Msg = "It looks like this may be the wrong transaction type since the total order amount is negative or the credits are greater than the charges" & vbCrLf & vbCrLf & Msg
                                ' On these codes, a status message containing "lock" offers a
                                ' retry. Yes re-sends the request and increments TryCnt. Cancel
                                ' stops the whole process, and No returns False.
                                If StatusCode = 3175 OrElse StatusCode = 3176 OrElse StatusCode = 3180 Then ' <unable to complete transaction>
                                    If InStr(StatusMessage, "lock") > 0 Then
                                        Msg = "Looks like the transactions is held by another user or process. Retry?" & vbCrLf & vbCrLf & Msg
                                        pOutReason = Msg
                                        DoErrorsNoReturn(Msg, "WARNING" & vbTab & Msg & vbTab & InCntWorkingOn & vbTab & vbTab & Msg, "Hit Yes to Retry, No to Skip or Cancel to terminate", 3, 99, False, False, True, 1, True, Nothing)
                                        If RetB = MsgBoxResult.Yes Then Continue Do

                                        If RetB = MsgBoxResult.Cancel Then formMainlblMsgText = "Cancelled " & Msg : GoTo ExitPoint  ' you want to stop it all
                                    End If
                                End If

                                If MyTesting Then
                                    tErr = Response.Detail
                                    If tErr Is Nothing Then
                                        s = "Edit Seq blank, AnyObj is nothing " & StatusMessage
                                    Else
                                        QBGetVal(tErr.SyncToken, s, False, False, False)
                                    End If
                                End If
                                fnDebug("QuickBooks Do Request Exiting with err reported " & Ret, 5, False, True, True, False, False)
                            End If ' If pReportErr Then
                            GoTo ExitPoint
                        End If
                        ' Inside this Resume Next block, later assignments overwrite earlier ones.
                        ' Values from the response detail win when they exist, and any read that
                        ' raises an error is skipped.
                        Ret = True
                        TxnId = ""
                        ListID = ""
                        EditSequence = ""
                        On Error Resume Next
                        TxnId = InvoiceRet.Id
                        ListID = InvoiceRet.CustomerRef.Value
                        EditSequence = InvoiceRet.SyncToken
                        TxnId = SalesOrderRet.Id
                        ListID = SalesOrderRet.CustomerRef.Value
                        EditSequence = SalesOrderRet.SyncToken
                        EditSequence = tErrorDetail.SyncToken
                        ListID = tErrorDetail.Id
                        On Error GoTo ErrHandler
                    Next r
                End If
            End If

            ' The out Id and SyncToken come from the detail of the last response processed.
            If tErrorDetail IsNot Nothing Then
                On Error Resume Next
                pOutTxnID = tErrorDetail.Id
                pOutEditSequence = tErrorDetail.SyncToken
            End If
            Exit Do
        Loop
' The buffered XML is cleared on every exit through this label, success or failure, so it is never
' sent twice.
ExitPoint:

        fnDebug("QuickBooks Do Request Exit " & Ret & " " & pOutReason & " id=" & pID, 5, False, True, True, False, False)
        RequestMsgSetTempXML = "" ' clear it now
        Return Ret ' don't set doing to blank

' The error number and text go into the shared Ern and Erd fields. In testing mode, L = 0 resumes
' the failing statement, 1 returns Ret and 2 goes to the exit label.
ErrHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "QuickBooks Do Request err=" & Ern & " Hex(" & Hex(Ern) & ") " & Erd
        If MyTesting Then
            L = 0
            Stop
            If L = 0 Then Resume
            If L = 1 Then Return Ret
            If L = 2 Then GoTo ExitPoint
        End If
        fnDebug(Msg, 5, False, True, True, False, False)
        ' For this error number the description is stored in StatusMessage, and execution
        ' continues at the statement after the one that failed.
        If Ern = &H80040300 Then ' errors downloading lists
            If MyTesting Then Stop
            StatusMessage = Erd
            Resume Next
            pOutReason = Msg
            DoErrorsNoReturnStd(Msg, "ERROR", "Hit YES to continue, NO to terminate", 4, 7, True, False, True, 1, True, Nothing)
            GoTo ExitPoint
        End If
        ' A clipboard failure sets bClipBoardDisabled and prompts the user. Cancel ends the
        ' request; any other answer resumes after the failing statement.
        If Ern = 5 AndAlso InStr(Erd, "Clipboard operation") > 0 Then
            bClipBoardDisabled = True
            Msg = "Clipboard not functioning - being disabled"
            pOutReason = Msg
            DoErrorsNoReturn(Msg, "WARNING" & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
            If RetB = MsgBoxResult.Cancel Then formMainlblMsgText = "Operation Canceled (QDR0521)" : GoTo ExitPoint ' you want to stop it all
            Resume Next
        End If
        ' In testing mode, any L value other than 0, 1 or 2 makes the method return False.
        If MyTesting Then
            L = 0
            Stop
            If L = 0 Then Resume
            If L = 1 Then Return Ret
            If L = 2 Then GoTo ExitPoint
            If Ern = 5 AndAlso InStr(Erd, "Clipboard operation") > 0 Then
                bClipBoardDisabled = True
                Msg = "Clipboard not functioning - being disabled"
                pOutReason = Msg
                DoErrorsNoReturn(Msg, "WARNING" & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
                If RetB = MsgBoxResult.Cancel Then formMainlblMsgText = "Operation Canceled (QDR0521)" : GoTo ExitPoint
                Resume
                If Ern = -2147220729 Then GoTo ExitPoint ' Invalid ref 'Customer Ref'.
                Return True
                Resume Next
                If Ern = 5 AndAlso InStr(Erd, "Clipboard operation") > 0 Then Resume Next
                Resume
            End If
            Return False
            Resume
        End If

        ' All other errors are reported and the method exits with Ret as it stood, which may be
        ' True if an earlier response in this call had already passed.
        Msg = "Error trying to process QuickBooks Transaction - You will have to enter this one manually" & vbCrLf & Msg
        pOutReason = Msg
        DoErrorsNoReturnStd(Msg, "ERROR", "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Resume ExitPoint
    End Function
#End Region


End Class
