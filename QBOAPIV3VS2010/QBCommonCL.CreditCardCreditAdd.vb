' Records a credit-card credit in QuickBooks Online: it checks the source account and the amount,
' then passes the request to QBAPIPurchaseAddSub as a purchase with payment type CreditCard.
' Runtime errors go to On Error handlers that fill the shared Ern, Erd and Msg fields and show a
' Yes/No/Cancel dialog through DoErrorsNoReturnCancelStop, whose answer is read back from the
' shared RetB. DoEmailFixRetry offers to rebuild a transaction's request XML with its email flag
' cleared, and keeps a class-level flag between calls. QBGetMaxLen picks an edition-specific field
' length with a fallback, and QBGetEnglishMsg hands back the status message it is given. Results
' come back as a Boolean, with explanations in the ByRef pOutReason.
Option Strict Off
Option Explicit On

Imports QBOAPIV3VS2010.QBAPIV3Cl
Imports System.ComponentModel

' QBCommonCL.vb

Partial Public Class QBCommonCL

#Region "ambiguous references"


    ''' <summary>
    ''' Class-level flag read and set only by DoEmailFixRetry in this file: it is False until the
    ''' first Yes answer and then stays True for the object's lifetime, so the first-Yes branch
    ''' there runs once per instance.
    ''' </summary>
    Dim w As Boolean

#End Region

#Region "CreditCardCredit Add Sub"
    ''' <summary>
    ''' Returns True only when QBAPIPurchaseAddSub reports success; a missing account, a non-numeric
    ''' amount or a trapped error leave the result at its default False. pOutCreditCardCreditAdd is
    ''' cleared on entry, so callers can test it for Nothing after a failure.
    ''' </summary>
    Public Function CreditCardCreditAddSub(ByRef pName As String, ByRef pDate As String _
            , Optional ByVal pNameId As String = "", Optional ByVal pNameTypeStr As String = "V", Optional ByRef pRefNo As String = "", Optional ByRef pAddrAR() As String = Nothing, Optional ByRef pMemo As String = "" _
                                    , Optional ByVal pClass As String = "", Optional ByRef pOutInClassID As String = "", Optional ByRef pAccntFrom As String = "", Optional ByRef pOutInAccntId As String = "", Optional ByVal pDepartment As String = "", Optional ByRef pOutInDepartmentID As String = "" _
                                    , Optional ByRef pSetToPrint As Boolean = True, Optional ByVal pPrintStatus As String = "", Optional ByRef pRequestMsgSet As Object = Nothing, Optional ByVal pAmt As String = "", Optional ByVal pCredit As Boolean = True, Optional ByRef pOutCreditCardCreditAdd As Intuit.Ipp.Data.Purchase = Nothing, Optional ByVal pAllowDupDocNum As Boolean = False, Optional ByVal pIncludeQueryParam As List(Of String) = Nothing, Optional ByRef pOutReason As String = "") As Boolean
        ' If you want to set "toprint" it will set it on the CreditCardCredit -for now-

        Dim pLIAuto As Integer = Nothing
        Dim pItemCnt As Integer = Nothing
        Dim pItemAt As Integer = Nothing
        Dim pAR As Integer = Nothing
        Dim pErrCnt As Integer = Nothing
        Dim pAmt_ As Decimal
        Dim pId As String
        Dim pPrintStatusParam As String
        Dim pOutNameIdParam As String = ""
        Dim pOutNameAddrParam As String = ""
        Dim pOutNameSiteParam As String = ""
        Dim pStatusMsg As String = ""
        Dim pAllowDupParam As String = ""
        Dim pProjParam As String = ""

        ' Setup Error Handling
        On Error GoTo QBAddErrorHandler

        ' Reset so that a reason left in the caller's variable from an earlier call cannot be
        ' mistaken for this call's outcome.
        pOutReason = ""

        fnDebug("CreditCardCredit Add Sub Entered " & pName & " " & pAccntFrom, 5, False, True, True, False, False)

        pOutCreditCardCreditAdd = Nothing

        ' The source account is the one required field checked here; without it the user sees a
        ' Yes/No/Cancel dialog and the function leaves through ExitFunction returning False.
        If pAccntFrom = "" Then
            pOutReason = "Bank from is missing "
            Msg = pOutReason

            DoErrorsNoReturnCancelStop(pOutReason, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
            GoTo ExitFunction
        End If

        pPrintStatusParam = ""
        pId = ""
        ' An explicit print status wins over the flag: pPrintStatus "PrintComplete" with
        ' pSetToPrint True still yields "PrintComplete", and only an empty status with the flag
        ' set gives "NeedToPrint".
        If pPrintStatus <> "" Then
            pPrintStatusParam = pPrintStatus
        ElseIf pSetToPrint Then
            pPrintStatusParam = "NeedToPrint"
        End If

        QBOpen("", True, False, "", False, True, "XML", "")

        pAmt_ = Nothing
        ' An empty amount skips validation and is passed on as an empty string.
        If pAmt <> "" Then
            ' TryParse only validates here; the value sent is rebuilt from Val, so "-25.40" gives
            ' -25.4, its absolute value 25.4 is stored in the shared D, and pAmt becomes "25.4".
            ' The sign is dropped and pCredit goes to the purchase call as its own argument; pAmt
            ' is ByVal, so the caller's string is unchanged.
            If Decimal.TryParse(pAmt, pAmt_) Then
                '
                D = System.Math.Abs(Val(pAmt))
                pAmt = CDec(D)
                '
            Else
                ' Unlike a missing account, a bad amount such as "abc" exits quietly: only
                ' pOutReason carries the message and no dialog is shown.
                pOutReason = "Amount is not numeric " & pAmt
                GoTo ExitFunction
            End If
        End If

        ' The whole add happens in this call: pMemo fills two argument slots, several positions
        ' keep their defaults, and the caller's id, reason and output variables are handed on with
        ' the amount and the credit flag.
        CreditCardCreditAddSub = QBAPIPurchaseAddSub(pOutCreditCardCreditAdd, pAmt, pNameTypeStr, Intuit.Ipp.Data.PaymentTypeEnum.CreditCard, pNameId, pName, pAccntFrom, pOutInAccntId, _
                         pDepartment, pOutInDepartmentID, pDate, pRefNo, False, pMemo, pMemo, pClass, pOutInClassID, , , pCredit, False, pAllowDupDocNum, pIncludeQueryParam, pOutReason)

' Common exit reached on success, on early validation failures and from the error handler, so one
' trace line records the Boolean result and the reason.
ExitFunction:
        fnDebug("CreditCardCredit Add Sub Exit " & CreditCardCreditAddSub & " " & pOutReason, 5, False, True, True, False, False)
        Exit Function
ErrHandler:
        '?Note* You will have to set in debug to find the error
        If Err.Number = qbErrStringTooLong Then ' OK
            On Error Resume Next
            Ern = -(Ern = Err.Number)
            Erd = Err.Description
        Else
            RetB = "Program error in CreditCardCredit Add Sub MEMO, err=" & Err.Number & " " & Err.Description
            CloseEnd()
        End If
        Exit Function

' The error number and text go to the shared Ern and Erd, and Msg adds WhereAt for context.
QBAddErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "CreditCardCredit Add Sub Err=" & Ern & " " & Erd & " " & WhereAt

        ' qbErrNotInVer is treated as harmless: execution continues at the statement after the one
        ' that failed.
        If Ern = qbErrNotInVer Then
            Resume Next
        End If

        ' With MyTesting set, the debugger stops here and Resume re-runs the failing statement, so
        ' a developer can change state and retry.
        If MyTesting Then
            Diagnostics.Debugger.Break()
            Resume
        End If

        Msg = "An internal errors has prevented this CreditCardCredit from being imported " & vbCrLf & vbCrLf & Msg

        pOutReason = Msg
        pOutReason = Msg

        ' Shows the error with Yes/No/Cancel; the choice is read back from the shared RetB.
        DoErrorsNoReturnCancelStop(Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)

        ' Cancel only records a message for the main form label; every answer then resumes at
        ' ExitFunction, returning False unless the purchase call had already set the result.
        If RetB = MsgBoxResult.Cancel Then formMainlblMsgText = "Canceled (CAS008421) " & Msg

        Resume ExitFunction

    End Function


#End Region

#Region "Items - NOTE!! this is used on relevant InventoryTransfer - NOT on transactions... unless a special case"

    '
    '#### INVENTORY SITE SUBS 
    '

    Public Function InventorySiteQuerySub(Optional ByRef pName As String = "", Optional ByVal pListID As String = "", Optional ByRef pCol As Collection = Nothing, Optional ByRef pFNAR() As String = Nothing, Optional ByVal pActive As String = "", Optional ByRef pOutNameAR() As String = Nothing, Optional ByRef pOutReason As String = "") As Boolean

    End Function


    Public Function ItemSitesQuerySub(Optional ByVal pItem As String = "", Optional ByVal pListID As String = "", Optional ByRef pCol As Collection = Nothing, Optional ByVal pFNAR() As String = Nothing, Optional ByVal pActive As ENActiveStatus = ENActiveStatus.asAll, Optional ByVal pNameAR() As String = Nothing, Optional ByVal pSiteName As String = "", Optional ByVal pMaxCntInt As Integer = 0, Optional ByVal pUseIteration As Boolean = True, Optional ByVal pIterationMax As Short = 100, Optional ByRef pOutReason As String = "") As Boolean
    End Function

    Public Function TransferInventoryAddSub(ByVal pFrom As String, ByVal pTo As String, Optional ByVal pDate As String = "", Optional ByVal pRefNo As String = "", Optional ByVal pClass As String = "", Optional ByRef pOutReason As String = "") As Boolean

    End Function

    Public Function TransferInventoryLineAddSub(ByVal pItem As String, ByVal pQty As Double, ByVal pFrom As String, ByVal pTo As String, Optional ByVal pDate As String = "", Optional ByVal pRefNo As String = "", Optional ByVal pDoRequest As Boolean = False, Optional ByRef pOutReason As String = "") As Boolean
    End Function
#End Region

#Region "Items - General Subs"


    ''' <summary>
    ''' Asks the object for its edition-specific maximum length and, if that call raises an error,
    ''' falls back to GetMaxLength; late binding through Object with Option Strict Off accepts any
    ''' object that exposes these methods.
    ''' </summary>
    Public Function QBGetMaxLen(ByRef pObj As Object, Optional ByRef pOutReason As String = "") As Short

        ' Returns length that is suitable for the QB Edition
        On Error Resume Next
        ' pEdition is never assigned, so the first call receives the enum's default value.
        Dim pEdition As ENQuickBooksEdition
        QBGetMaxLen = pObj.GetMaxLengthByEdition(pEdition)
        Ern = Err.Number
        Erd = Err.Description
        ' A non-zero Ern means the edition-specific call failed and the fallback's result is
        ' returned; if that also fails, Ern becomes -3 so callers can tell that both lookups
        ' failed, and the result stays 0 unless a call returned a value.
        If Ern Then
            QBGetMaxLen = pObj.GetMaxLength()
            Ern = Err.Number
            Erd = Err.Description
            If Ern Then Ern = -3
        End If

    End Function

    Public Function IsItemSupportsSites(ByRef pItem As String, Optional ByRef pOutReason As String = "") As Boolean

    End Function

    Public Function GetQBFC(Optional ByVal pTimeSecs As Integer = 5, Optional ByVal pEndIt As Boolean = True, Optional ByRef pOutReason As String = "") As Boolean
    End Function

#End Region

#Region "Helpers - letter detail reports"

    Public Function FillItemXfromQBReport(Optional ByRef pOutReason As String = "") As Boolean
        Dim pRow As Integer = Nothing
        Dim pCol As Integer = Nothing
        Dim pRowCnt As Integer = Nothing
        Dim pColCnt As Integer = Nothing
        Dim pCt As Integer = Nothing

    End Function

#End Region

#Region "DoEmailFixxRetry"
    ''' <summary>
    ''' Handles a transaction whose email flag is set without a usable address: Yes returns True
    ''' with a copy of pXML that has the flag cleared for a retry, Cancel returns False, and No lets
    ''' the user fix the record in QuickBooks. pOutXML is set only on Yes.
    ''' </summary>
    Public Function DoEmailFixRetry(ByVal pXML As String, ByVal pMsg As String, Optional ByRef pOutXML As String = "", Optional ByRef pOutMsg As String = "", Optional ByRef pOutReason As String = "") As Boolean

        ' THIS CAN BE USED FOR ANY MSG WHERE THERE IS NO EMAIL ADDR, but similar things
        ' IN a very SPECIFIC CASE THIS IS FOR INVOICE - SETTOEMAIL AND NO EMAIL ADDRESS!

        ' On Hit no, you can fix the QuickBooks transaction

        Dim pCt As Integer = Nothing

        Dim pTempOutXML As String = ""
        Dim pTempOut2 As String = ""
        Dim pCustomMsg As String = ""

        pCustomMsg = "TOSEND (email) or SetToEmail set but the email address in the QuickBooks record is missing or invalid" & vbCrLf & vbCrLf & _
        "Do you want to turn off the Set To Email flag for this transaction?" & vbCrLf & vbCrLf & pMsg & vbCrLf

        ' pOutReason takes the shared Msg, not pMsg, so it reflects whatever the last error set.
        pOutReason = Msg
        DoErrorsNoReturnCancelStop(pCustomMsg, "WARNING" & vbTab & vbTab & pCustomMsg, "Hit Yes to retry the Transaction without the Set To Email flag, " & vbCrLf & vbCrLf & "No to not turn it the email flag off but you will fix in QuickBooks " & vbCrLf & "OR to skip transaction - will ask later, " & vbCrLf & vbCrLf & "Cancel to cancel import", 3, -3, False, False, True, 1, True, Nothing)
        If RetB = MsgBoxResult.Yes Then

            ' Plain text replacement: each "<EmailStatus>1" becomes "<EmailStatus>0", so
            ' "<EmailStatus>1</EmailStatus>" turns into "<EmailStatus>0</EmailStatus>"; an element
            ' written with other spacing or with attributes is left as it is.
            pOutXML = Replace(pXML, "<EmailStatus>1", "<EmailStatus>0")

            fnDebug("Do Email FixRetry Retry ", 5, False, True, True, False, False)

            ' The first Yes for this object sets w; both branches return True and copy pMsg out,
            ' and the first also builds a settings prompt in pTempOutXML.
            If w = False Then
                w = True
                pTempOutXML = "Change the default to always turn off email flag for invalid/missing email addresses?" & vbCrLf & _
                  "Must save the settings to make 'permanent'"
                pOutReason = Msg
                DoEmailFixRetry = True
                pOutMsg = pMsg
            Else
                DoEmailFixRetry = True
                pOutMsg = pMsg
            End If


        ElseIf RetB = MsgBoxResult.Cancel Then ' Cancel
            ' Cancel returns False with a fixed reason; pOutXML and pOutMsg are left untouched.
            pOutReason = "User Cancelled (DEFR19449)"
            Exit Function
        Else

            pOutMsg = pMsg

            pCustomMsg = "Hit YES after you fix the email address in QuickBooks, No to SKIP this transaction, Cancel to Cancel Import" & vbCrLf

            pOutReason = Msg
            ' Second dialog after No: answering No again sets the shared SKIPSPLs flag so the
            ' transaction is skipped, Yes or Cancel leave it as it was, and the function returns
            ' False in every case.
            DoErrorsNoReturnCancelStop(pOutMsg, "ERROR" & vbTab & "" & pOutMsg, pCustomMsg, 3, -4, False, False, True, 1, True, Nothing)
            If RetB = MsgBoxResult.No Then SKIPSPLs = True

        End If

DoEmailFixRetryExit:
        Exit Function

    End Function
#End Region

#Region "Charge"

    Public Function ChargeAddSub(ByVal pName As String, Optional ByRef pItem As String = "" _
        , Optional ByRef pQty As String = "" _
        , Optional ByRef pPrice As String = "", Optional ByRef pAmt As String = "" _
        , Optional ByRef pDesc As String = "" _
                               , Optional ByRef pDate As String = "" _
        , Optional ByRef pBilledDate As String = "", Optional ByRef pMemo As String = "" _
        , Optional ByRef pPending As String = "" _
                               , Optional ByRef pListID As String = "", Optional ByRef pTemplate As String = "", Optional ByRef pTemplateListid As String = "" _
        , Optional ByRef pClass As String = "", Optional ByRef pToPrint As String = "", Optional ByRef pToEmail As String = "", Optional ByRef pMsg As String = "" _
        , Optional ByRef pBAddrAR() As String = Nothing, Optional ByRef pSAddrAR() As String = Nothing, Optional ByRef pPO As String = "", Optional ByRef pRefNo As String = "" _
        , Optional ByRef pShipMethod As String = "", Optional ByRef pFOB As String = "", Optional ByRef pTerms As String = "", Optional ByRef pDueDate As String = "" _
            , Optional ByRef pAccntAccntRec As String = "", Optional ByRef pAccnt As String = "" _
            , Optional ByRef pClear As Boolean = True, Optional ByRef pDoNow As Boolean = True, Optional ByRef pUOM As String = "", Optional ByRef pUOMListID As String = "" _
        , Optional ByRef pOutReason As String = "") As Boolean

    End Function

    Public Function ChargeLineAddSub(ByVal pName As String, ByRef pItem As String _
        , ByRef pQty As String _
        , Optional ByRef pPrice As String = "", Optional ByRef pAmt As String = "" _
        , Optional ByRef pDesc As String = "" _
                               , Optional ByRef pDate As String = "" _
        , Optional ByRef pBilledDate As String = "", Optional ByRef pMemo As String = "" _
        , Optional ByRef pPending As String = "" _
                               , Optional ByRef pListID As String = "", Optional ByRef pTemplate As String = "", Optional ByRef pTemplateListid As String = "" _
        , Optional ByRef pClass As String = "", Optional ByRef pToPrint As Object = "", Optional ByRef pToEmail As String = "", Optional ByRef pMsg As String = "" _
        , Optional ByRef pBAddrAR() As String = Nothing, Optional ByRef pSAddrAR() As String = Nothing, Optional ByRef pPO As String = "", Optional ByRef pRefNo As String = "" _
        , Optional ByRef pShipMethod As String = "", Optional ByRef pFOB As String = "", Optional ByRef pTerms As String = "", Optional ByRef pDueDate As String = "" _
        , Optional ByRef pAccntAR As Object = "", Optional ByRef pAccnt As String = "" _
            , Optional ByRef pClear As Boolean = True, Optional ByRef pDoNow As Boolean = True, Optional ByRef pUOM As String = "", Optional ByRef pUOMListID As String = "" _
        , Optional ByRef pOutReason As String = "") As Boolean

    End Function

#End Region

#Region "QBGetEnglishMsg"
    ' This Returns the KEY value not the description message

    Public Function QBGetEnglishMsg(ByVal pStatusMsg As String, Optional ByVal pStatusCode As Integer = 0, Optional ByVal pStatusSeverity As String = "", Optional ByVal pErn As Integer = 0, Optional ByVal pErd As String = "", Optional ByVal pDoMsg As Boolean = False _
      , Optional ByVal pMsgYesNo As String = "Hit YES to continue, NO to terminate, Cancel to STOP process", Optional ByVal pVBYesNo As MsgBoxStyle = MsgBoxStyle.YesNoCancel, Optional ByVal pTermOn As Int16 = -8, Optional ByRef pOutReason As String = "") As String

        Dim pTerm As Integer = Nothing
        Dim pLocalErd As String
        Dim pLocalErn As Integer
        Dim pCode As Integer
        Dim pLocalMsg As String
        Dim pSeverity As String
        Dim pCustomMsgXX As String = ""
        Dim pRetMsg As String = ""
        Dim pAnyMsg As String = ""

        ' The function's value is first set to the shared error number and text, but the Return
        ' below replaces it with pStatusMsg, so callers get back the status message they passed
        ' in; the other parameters are only copied to locals.
        QBGetEnglishMsg = Ern & " " & Erd
        pLocalErn = Ern
        pLocalErd = Erd
        pCode = pStatusCode
        pLocalMsg = pStatusMsg
        pSeverity = pStatusSeverity
        Return pStatusMsg

    End Function

#End Region

End Class
