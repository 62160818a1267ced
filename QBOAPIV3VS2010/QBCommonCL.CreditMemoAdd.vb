' Creates QuickBooks Online credit memos through QBAPIV3Cl.QBAPICommonSalesAddSub.
' CreditMemoAddSub resolves the customer by name when no id is given and refuses a reference
' number already in use unless duplicates are allowed, then passes the header fields on.
' CreditMemoAddSubX instead takes prepared lines and tax values and does no lookups. Both turn
' print and email flags into status strings, write shared fields of the class (LineAR,
' CreditMemoRetList, CreditMemoRet, CreditMemoLinesAR, TrnsAddObj), and send runtime errors to a
' handler that records Ern, Erd and Msg and asks the user through DoErrorsNoReturnStd.
Partial Public Class QBCommonCL

    REM /* 
    REM ** CREDIT MEMO 
    REM */

    Public Function CreditMemoAddSub(Optional ByRef pName As String = "", Optional ByVal pDate As String = "", Optional ByVal pMemo As String = "", Optional ByVal pCustomerMsg As String = "", Optional ByVal pPending As String = "" _
        , Optional ByRef pOutInListID As String = "", Optional ByVal pTemplate As String = "", Optional ByVal pTemplateListid As String = "" _
        , Optional ByVal pShipMethod As String = "", Optional ByVal pRep As String = "", Optional ByVal pClass As String = "", Optional ByVal pClassListID As String = "" _
        , Optional ByVal pPONum As String = "", Optional ByVal pTerms As String = "", Optional ByVal pRefNo As String = "", Optional ByVal pAllowBlankRefNO As Boolean = False _
        , Optional ByVal pSetToPrint As Boolean = False, Optional ByVal pSetToEmail As Boolean = False, Optional ByVal pPrintStatus As String = "", Optional ByVal pEmailStatus As String = "" _
        , Optional ByVal pBAddrAR() As String = Nothing, Optional ByVal pSAddrAR() As String = Nothing, Optional ByVal pAccntRec As String = "", Optional ByRef pOutInAccntRecId As String = "" _
        , Optional ByRef pOutAddObj As Intuit.Ipp.Data.CreditMemo = Nothing, Optional ByVal pClearAddObj As Boolean = True, Optional ByVal pAllowDups As Boolean = False _
        , Optional ByVal pShipDate As String = "", Optional ByVal pLinkedId As String = "", Optional ByVal pLinkedAmt As String = "", Optional ByVal pLinkedType As String = "" _
        , Optional ByRef pOutTxnId As String = "", Optional ByRef pOutEditSequence As String = "", Optional ByRef pCFAR() As String = Nothing, Optional ByRef pOutReason As String = "") As Boolean

        Dim lEr As Integer = 0
        Dim lRetObj As Object
        Dim objGeneric1 As String
        Dim objGeneric2 As String

        Dim tempString1 As String = ""
        Dim tempString2 As String = ""

        On Error GoTo L1
        Dim SearchCustomerRetList As List(Of Intuit.Ipp.Data.Customer)
        CommonStubNew.fnDebug("CreditMemo Add Sub " & pName, 5, False, True, True, False, False)
        pOutReason = ""
        pOutTxnId = ""
        pOutEditSequence = ""


        ' With pClearAddObj True the output object is dropped and the shared LineAR starts as an
        ' empty list; with False whatever LineAR already holds is kept.
        If pClearAddObj = True Then
            pOutAddObj = Nothing

            LineAR = New List(Of Intuit.Ipp.Data.Line)

        End If


        objGeneric2 = ""
        ' Explicit statuses win over the flags: pEmailStatus "EmailSent" with pSetToEmail True
        ' stays "EmailSent", and only an empty string with its flag set gives "NeedToPrint" or
        ' "NeedToSend". objGeneric2 carries the print status and objGeneric1 the email status.
        If pPrintStatus <> "" Then
            objGeneric2 = pPrintStatus
        ElseIf pSetToPrint = True Then
            objGeneric2 = "NeedToPrint"
        End If

        objGeneric1 = ""
        If pEmailStatus <> "" Then
            objGeneric1 = pEmailStatus
        ElseIf pSetToEmail = True Then
            objGeneric1 = "NeedToSend"
        End If

        Doing = "L"
        lRetObj = pPending

        QBOpen("", True, False, "", False, True, "XML", "")
        On Error GoTo L1

        pOutReason = ""
        ' With both the name and the id empty, the function returns at once with its default value
        ' False.
        If pName = "" And pOutInListID = "" Then
            pOutReason = "Name and id are blank"
            Return CreditMemoAddSub
        End If

        ' The duplicate guard runs only when pRefNo is non-empty and pAllowDups is False; if the
        ' query keyed on pRefNo finds, say, two credit memos, the add stops with "count=2" in
        ' pOutReason, the first match goes to the shared CreditMemoRet, and the result is False.
        If pRefNo <> "" Then
            If pAllowDups = False Then
                CreditMemoRetList = QBAPIV3Cl.QBAPICreditMemoQuerySub(Nothing, Nothing, pRefNo, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "", "", Nothing, "", pOutReason)
                If CreditMemoRetList IsNot Nothing Then
                    If CreditMemoRetList.Count > 0 Then
                        CreditMemoRet = CreditMemoRetList.Item(0)
                        pOutReason = "Duplicate Transaction Document(s) Found count=" & CreditMemoRetList.Count
                        Return CreditMemoAddSub
                    End If
                End If
            End If
        End If


        pOutAddObj = New Intuit.Ipp.Data.CreditMemo()

        pOutAddObj.CustomerRef = New Intuit.Ipp.Data.ReferenceType

        ' Without an id, the customer is looked up by name and the first match's Id is written
        ' back to the caller's ByRef pOutInListID; with no match the reference value stays empty
        ' and QBSetValRN is still called with the name.
        If pOutInListID = "" Then
            'NEED to find by name
            SearchCustomerRetList = QBAPIV3Cl.QBAPICustomerQuerySub(pName, Nothing, Nothing, "", "", "")
            If SearchCustomerRetList IsNot Nothing Then
                If SearchCustomerRetList.Count > 0 Then
                    pOutInListID = SearchCustomerRetList.Item(0).Id
                End If
            End If

            pOutAddObj.CustomerRef.Value = pOutInListID


            QBAPIV3Cl.QBSetValRN(pOutAddObj.CustomerRef, pName, False, "")
        Else
            pOutAddObj.CustomerRef.Value = pOutInListID
        End If


        ' The result is that of QBAPICommonSalesAddSub, which receives the status strings, the
        ' caller's id, the UseCustTaxCode setting and the output variables; pOutTxnId and
        ' pOutEditSequence are handed on so it can fill them.
        Return QBAPIV3Cl.QBAPICommonSalesAddSub("CreditMemo", pOutAddObj, pOutInListID, pName, pDate, pRefNo, False, pMemo, pCustomerMsg, pBAddrAR, pSAddrAR,
                                           pClass, pClassListID, Nothing, Nothing, Nothing, pShipDate, pShipMethod, Nothing, objGeneric2, objGeneric1, pAccntRec, pOutInAccntRecId, "", "", False, Nothing, True, Nothing, Nothing, True, pTerms, Nothing, UseCustTaxCode,
                                           Nothing, 0D, False, "", False, True, Nothing, Nothing, Nothing, pTemplate, pTemplateListid, pPending, CommonStubNew.FormMainchkRefNoBlankOKChecked, pPONum, pRep, False,
                                           Nothing, pLinkedId, pLinkedAmt, pLinkedType, pOutTxnId, pOutEditSequence, "", pAllowDups, Nothing, True, True, True, True, pCFAR, pOutReason)
L0:
        Exit Function
L1:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "CreditMemo Add Sub Err=" & Ern & " " & Erd

        ' 438 is the VB error for an object that does not support a property or method; both it
        ' and 1030 are skipped with Resume Next, after a Stop when MyTesting is set.
        If Ern = 438 Or Ern = 1030 Then
            If MyTesting Then
                Stop
            End If
            Resume Next
        End If
        ' In testing, Resume re-runs the failing statement unless L is changed from 0 in the
        ' debugger; otherwise execution falls through to the user dialog.
        If MyTesting Then
            L = 0
            Stop
            If L = 0 Then Resume
        End If

        Msg = "Unable to complete CreditMemo add " & vbCrLf & Msg

        pOutReason = Msg
        DoErrorsNoReturnStd(Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
        ' Any answer ends the function returning False, because its value is set only by the
        ' Return statements above; Cancel also posts an abort message for the main form label.
        If RetB = MsgBoxResult.Cancel Then
            formMainlblMsgText = "Operation aborted (AAQ38)"
            Exit Function
        End If


    End Function

    ''' <summary>
    ''' For callers that already hold built lines: pLineAR and the tax values go straight to the
    ''' common sales routine with no customer lookup and no duplicate check, and pSetToEmail
    ''' defaults to True here, unlike in CreditMemoAddSub.
    ''' </summary>
    Public Function CreditMemoAddSubX(Optional ByVal pName As String = "", Optional ByVal pDate As String = "", Optional ByVal pMemo As String = "" _
        , Optional ByVal pPending As String = "", Optional ByRef pOutInListID As String = "", Optional ByVal pTemplate As String = "", Optional ByVal pTemplateListid As String = "" _
        , Optional ByVal pShipMethod As String = "", Optional ByVal pShipDate As String = "", Optional ByVal pRep As String = "", Optional ByVal pClass As String = "" _
        , Optional ByVal pClassListID As String = "", Optional ByVal pPONum As String = "", Optional ByVal pTerms As String = "", Optional ByVal pRefNo As String = "" _
        , Optional ByVal pAllowBlankRefNO As Boolean = False, Optional ByVal pSetToPrint As Boolean = False, Optional ByVal pSetToEmail As Boolean = True, Optional ByVal pPrintStatus As String = "" _
        , Optional ByVal pEmailStatus As String = "", Optional ByVal pTaxCode As String = "", Optional ByVal pTaxCodeId As String = "", Optional ByVal pTaxAmt As String = "" _
        , Optional ByRef pLineAR As List(Of Intuit.Ipp.Data.Line) = Nothing, Optional ByVal pCustomerMsg As String = "" _
        , Optional ByRef pOutAddObj As Intuit.Ipp.Data.CreditMemo = Nothing, Optional ByRef pOutTxnId As String = "", Optional ByRef pOutEditSequence As String = "" _
        , Optional ByVal pCFAR() As String = Nothing, Optional ByRef pOutReason As String = "") As Boolean

        On Error GoTo L0
        pOutReason = ""
        ' A fresh CreditMemo is created on each call, replacing any object the caller passed in,
        ' and the shared CreditMemoLinesAR is reset below.
        pOutAddObj = New Intuit.Ipp.Data.CreditMemo()
        pOutTxnId = ""
        pOutEditSequence = ""
        Dim TaxValue As Decimal
        Dim lReturn As Boolean
        Dim lDoing As String
        Dim lEmailStatus As String
        Dim lPrintStatus As String
        CommonStubNew.fnDebug("CreditMemo Add Sub " & pName, 5, False, True, True, False, False)

        CreditMemoLinesAR = New List(Of Intuit.Ipp.Data.Line)

        lPrintStatus = ""
        If pPrintStatus <> "" Then
            lPrintStatus = pPrintStatus
        ElseIf pSetToPrint = True Then
            lPrintStatus = "NeedToPrint"
        End If

        lEmailStatus = ""
        If pEmailStatus <> "" Then
            lEmailStatus = pEmailStatus
        ElseIf pSetToEmail = True Then
            lEmailStatus = "NeedToSend"
        End If


        Doing = "L"
        lDoing = pPending

        QBOpen("", True, False, "", False, True, "XML", "")
        On Error GoTo L0

        pOutReason = ""
        ' pTaxAmt is converted to a Decimal through CommonStubNew.FixVal before being handed on as
        ' the tax value.
        TaxValue = CommonStubNew.FixVal(pTaxAmt, False, True)

        lReturn = QBAPIV3Cl.QBAPICommonSalesAddSub("CreditMemo", pOutAddObj, pOutInListID, pName, pDate, pRefNo, False, pMemo, pCustomerMsg, Nothing, Nothing, pClass, pClassListID, Nothing, Nothing, Nothing, pShipDate, pShipMethod, Nothing, lPrintStatus, lEmailStatus, Nothing, Nothing, "", "", False, Nothing, True, Nothing, Nothing, True, pTerms, Nothing, pTaxCode, pTaxCodeId, TaxValue, False, "", False, True, Nothing, Nothing, Nothing, pTemplate, pTemplateListid, pPending, CommonStubNew.FormMainchkRefNoBlankOKChecked,
pPONum, pRep, True, pLineAR, "", "", "", pOutTxnId, pOutEditSequence, "", False, Nothing, True, True, True, True, pCFAR, pOutReason)

        CreditMemoAddSubX = lReturn
        ' After the add, TrnsAddObj takes the class's CreditMemoAdd member.
        Me.TrnsAddObj = Me.CreditMemoAdd

        Exit Function
L0:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "CreditMemo Add Sub Err=" & Ern & " " & Erd

        ' Only 438 is skipped here; in testing, setting L to 1 in the debugger makes the handler
        ' resume at the next statement instead of retrying the failing one.
        If Ern = 438 Then
            If MyTesting Then
                Stop
            End If
            Resume Next
        End If
        If MyTesting Then
            L = 0
            Stop
            If L = 0 Then Resume
            If L = 1 Then Resume Next
        End If
        Msg = "Unable to complete CreditMemo add " & vbCrLf & Msg

        pOutReason = Msg
        DoErrorsNoReturnStd(Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
        If RetB = MsgBoxResult.Cancel Then
            formMainlblMsgText = "Operation aborted (AAQ38)"
            Exit Function
        End If


    End Function


End Class
