' Builds QuickBooks Online Payment records in two steps: ReceivePaymentAddSub creates the payment
' header through QBAPIV3Cl.QBAPIPaymentAddSub, and the two ReceivePaymentLineAddSub overloads add
' lines into pLineAR. The shared Doing value ties the steps together: once a header has been
' attempted it holds "L", so later line calls on the same payment skip making a header, and any
' other value makes the next line call create one first. The first overload adds sales item lines
' through QBAPIAddSalesLine. The second adds lines that pay an invoice through
' QBAPIPaymentLineAddSub and can raise the header total. Each routine's ERH handler puts the error
' into pOutReason, reports it through a DoErrors routine and resumes at xit.
Option Strict Off
Option Explicit On

Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.LinqExtender
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Security
Imports DevDefined.OAuth.Consumer
Imports DevDefined.OAuth.Framework
Imports DevDefined.OAuth.Utility
Imports System.Web

Partial Public Class QBCommonCL
    ''' <summary>
    ''' Adds a sales item line to the current payment, creating the header first if Doing is not
    ''' "L". Of the many optional parameters, only the name, date, reference and duplicate settings
    ''' reach the header, and the item, description, price, quantity, amount, tax code, service date
    ''' and class reach the line.
    ''' </summary>
    Public Function ReceivePaymentLineAddSub(ByRef pName As String, ByRef pLineAR As List(Of Intuit.Ipp.Data.Line), Optional ByRef pOutReceivePaymentAdd As Intuit.Ipp.Data.Payment = Nothing, Optional ByRef pOutRetObj As Intuit.Ipp.Data.Payment = Nothing, Optional ByVal pDate As String = "", Optional ByVal pServiceDate As String = "", Optional ByVal pSetToPrint As String = "", Optional ByVal pSetToEmail As String = "", Optional ByVal pItem As String = "", Optional ByVal pIsTaxable As Boolean = True, Optional ByVal pQty As String = "", Optional ByVal pPrice As String = "", Optional ByVal pAmt As String = "", Optional ByVal pDesc As String = "", Optional ByVal pUOM As String = "", Optional ByVal pDoTax As Boolean = True, Optional ByVal pPending As String = "", Optional ByVal pShipMethod As String = "", Optional ByVal pTemplate As String = "", Optional ByVal pRep As String = "", Optional ByVal pClass As String = "", Optional ByVal pClassListID As String = "", Optional ByVal pLineClass As String = "", Optional ByVal pLineClassListID As String = "", Optional ByVal pGroup As Boolean = False, Optional ByVal pPONum As String = "", Optional ByVal pMemo As String = "", Optional ByRef pOutInListID As String = "", Optional ByVal pBlanksOK As Boolean = False, Optional ByVal pRefNo As String = "", Optional ByVal pCFAR As Object = Nothing, Optional ByRef pOutInItemListID As String = "", Optional ByVal pTaxCode As String = "", Optional ByVal pInventorySite As String = "", Optional ByVal pAllowBlankRefNO As Boolean = False, Optional ByVal pAllowDups As Boolean = False, Optional ByVal pTaxableStr As String = "", Optional ByRef pOutReason As String = "") As Boolean
        Const VBRtnHnd = 5, VBFuncName = "ReceivePaymentLineAddSub"
        Dim Resp As Integer = 0, TInt1 As Integer = 0, TInt2 As Integer = 0, TxnID As Integer = 0
        Dim CustomerId As Integer = 0, ERLItemRet As Intuit.Ipp.Data.Item = Nothing
        Dim V As Object = Nothing, X As String = "", Y As String = "", Z As String = ""
        Dim XX As String = "", OrigTxnId As String = "", rtn As Boolean = False
        Dim Amt As Decimal = 0
        Dim TotalAmt As String, TAmt As String, TQty As String = ""
        Dim TQty1 As String = "", TSite As String = ""
        Dim InventorySiteIDExists As Boolean
        Dim X1 As String = "", X2 As String = ""
        Dim IsInventoryPart As Boolean = False
        rtn = False
        On Error GoTo ERH
        pOutReason = ""

        fnDebug("ReceivePayment Line Add Sub entered " & pName & "," & pServiceDate & "," & pItem, 5, False, True, True, False, False)
        ' A tax code is only taken from pTaxableStr when none was passed; any value starting with
        ' Y, T or 1, in any case, such as "yes", "true" or "1", picks QBAPIV3Cl.TaxCodeTaxDefault,
        ' and any other value leaves the line without a tax code.
        If pTaxCode = "" AndAlso pTaxableStr <> "" Then
            If pTaxableStr.ToUpper.StartsWith("Y") OrElse pTaxableStr.ToUpper.StartsWith("T") OrElse pTaxableStr.ToUpper.StartsWith("1") Then
                pTaxCode = QBAPIV3Cl.TaxCodeTaxDefault
            End If
        End If

        ' If the header fails, the line is not added and pOutReason gets the "ReceivePayment Add
        ' sub Failed" prefix in front of the header's own reason.
        If Doing <> "L" Then
            If Not ReceivePaymentAddSub(pOutReceivePaymentAdd, pName, pDate:=pDate, pRefNo:=pRefNo, pAllowDups:=pAllowDups, pAllowBlankRefNo:=pAllowBlankRefNO, pOutRetObj:=pOutRetObj, pOutReason:=pOutReason) Then
                pOutReason = "ReceivePayment Add sub Failed " & pOutReason
                GoTo xit
            End If
        End If
        Doing = "L"
        fnDebug("ReceivePayment Line Add Sub  2 entered " & pName & "," & pDate & "," & pItem, 5, False, True, True, False, False)


        ORItemRet = Nothing
        ' ORItemRet is cleared before each line is added so it only reflects this call.
        If Not QBAPIV3Cl.QBAPIAddSalesLine(ORItemRet, pLineAR, pItem, pOutInItemListID, pDesc, pPrice, pQty, pAmt, Nothing, pTaxCode, "", "", pServiceDate, pClass, Nothing, Nothing, Nothing, Nothing, Nothing, False, pOutReason) Then
            ' Exit Function returns False and skips the exit log at xit; pOutReason keeps what
            ' QBAPIAddSalesLine set.
            Resp = 2
            Exit Function
        End If
        WhereAt = "ILAS, no qty DEs "
        ' Custom fields are applied only when line data extensions are supported and pCFAR was
        ' given, and they go onto the shared ReceivePaymentLineAdd object.
        If bQBLineDEsNotSupported = False AndAlso Not IsNothing(pCFAR) Then
            QBCustomerFields.DEAddSub(ReceivePaymentLineAdd, pCFAR, "")
        End If

        ReceivePaymentLineAddSub = True
xit:
        fnDebug("ReceivePayment Line Add Sub Exit " & ReceivePaymentLineAddSub & " " & pOutReason & " MIC=" & pQty, 5, False, True, True, False, False)
        Exit Function
ERH:
        Ern = Err.Number : Erd = Err.Description
        Msg = "ReceivePayment Add Line Sub Err=" & Ern & " " & Erd
        ' Error 438 (object does not support the property or method) and qbErrNotInVer are skipped
        ' with Resume Next, so a field the object or version lacks does not stop the line.
        If Ern = qbErrNotInVer Or Ern = 438 Then
            If MyTesting Then Stop
            Resume Next
        End If
        If MyTesting Then
            L = 0 : Stop
            Select Case L
                Case 0
                    Resume
                Case 1
                    Return False
                Case 2 ' Or does not exist in quickbooks (Edit Or Delete), ignore and couintue
                    Resume Next
            End Select
        End If
        Msg = "Unable to complete ReceivePayment Line Add " & vbCrLf & Msg
        pOutReason = Msg
        pOutReason = Msg
        ' Outside testing, the error is reported, and a Cancel left in the shared RetB also sets
        ' the "Operation aborted" status text before returning False.
        DoErrorsNoReturnStd(Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
        If RetB = MsgBoxResult.Cancel Then formMainlblMsgText = "Operation aborted (ILA38)"
        Resume xit
    End Function
    ''' <summary>
    ''' Creates the payment header. pTotalAmtStr stands in when pTotalAmt is blank, and pContinue
    ''' skips creation, returning True with pOutReason "Continue". Parameters such as pAutoApply and
    ''' pTxnAmtStr are only logged.
    ''' </summary>
    Public Function ReceivePaymentAddSub(ByRef pOutReceivePaymentAdd As Intuit.Ipp.Data.Payment, Optional ByVal pName As String = "", Optional ByVal pListID As String = "", Optional ByVal pDate As String = "", Optional ByVal pRefNo As String = "", Optional ByVal pTotalAmt As String = "", Optional ByVal pTotalAmtStr As String = "", Optional ByVal pPaymentMethod As String = "", Optional ByVal pMemo As String = "", Optional ByVal pDepositTo As String = "", Optional ByRef pDepositToId As String = "", Optional ByVal pAutoApply As String = AutoApplyByTxnId, Optional ByVal pTxnID As String = "", Optional ByVal pPayingRefNo As String = "", Optional ByVal pAccntRec As String = "", Optional ByVal pARAccntListID As String = "", Optional ByRef pOutRetObj As Intuit.Ipp.Data.Payment = Nothing, Optional ByRef pOutTxnID As String = "", Optional ByRef pOutEditSequence As String = "", Optional ByVal pDoApplied As Boolean = False, Optional ByVal pTxnAmtStr As String = "", Optional ByVal pDoQBReq As Boolean = False, Optional ByVal pAddLine As Boolean = True, Optional ByVal pAllowDups As Boolean = True, Optional ByVal pAllowBlankRefNo As Boolean = True, Optional ByVal pContinue As Boolean = False, Optional ByVal pContinueSameReq As Boolean = False, Optional ByRef pOutReason As String = "") As Boolean
        Const VBRtnHnd = 1, VBFuncName = "ReceivePaymentAddSub"
        Dim rtn As Boolean, POut As Boolean
        Dim OpError As String = ""

        On Error GoTo ERH
        pOutReason = ""
        ' The output values are cleared on entry, so a failed call hands back empty values rather
        ' than ones from an earlier payment.
        pOutRetObj = Nothing
        pOutTxnID = ""
        pOutEditSequence = ""

        fnDebug("Receive Payment Add Sub Entered " & pName & ", " & pListID & " //" & pTxnID & " " & pAutoApply & " memo=" & pMemo, 5, False, True, True, False, False)
        If pTotalAmt = "" Then pTotalAmt = pTotalAmtStr

        If pContinue Then
            rtn = True
            pOutReason = "Continue"
        Else
            rtn = QBAPIV3Cl.QBAPIPaymentAddSub(pOutRetObj, pOutReceivePaymentAdd, pListID, pName, pDate, pRefNo, False, pMemo, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, pAccntRec, pARAccntListID, False, Nothing, True, Nothing, Nothing, pTotalAmt, pPaymentMethod, Nothing, pDepositTo, pDepositToId, pTxnID, Nothing, False, pDoQBReq, pOutTxnID, pOutEditSequence, pAddLine, pOutReason)
            ' Doing becomes "L" whether or not the add worked, so a later first-overload line call
            ' in the same sequence does not try to create the header again.
            Doing = "L"
            If Not rtn Then
                If RetB = MsgBoxResult.Cancel Then GoTo xit   ' if cancel terminate everything
            End If
        End If
xit:
        fnDebug("Receive Payment Add Sub Exit " & rtn & " " & pOutReason & " ret b=" & RetB, 5, False, True, True, False, False)
        Return rtn
ERH:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Receive Payment Add Sub Err=" & Ern & " " & Erd
        ' In testing, execution stops in the debugger and the function then exits with its default
        ' False; otherwise the error is reported and rtn is returned at xit.
        If MyTesting Then Stop : Exit Function : Resume 'this only supposed to happen when new record not idle QB (Dbg Activated)
        pOutReason = Msg : pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Resume xit
    End Function
    ''' <summary>
    ''' Adds a line that pays an existing invoice, creating the header first when Doing is not "L"
    ''' or no payment object has been passed in.
    ''' </summary>
    Public Function ReceivePaymentLineAddSub(ByRef pLineAR As List(Of Intuit.Ipp.Data.Line), ByRef pOutReceivePaymentAdd As Intuit.Ipp.Data.Payment, Optional ByRef pName As String = "", Optional ByVal pOutInCustListID As String = "", Optional ByVal pDate As String = "", Optional ByVal pAccntRec As String = "", Optional ByVal pAccntRecId As String = "", Optional ByVal pTotalAmt As String = "", Optional ByVal pAdd2TotalAmt As String = "", Optional ByVal pDesc As String = "", Optional ByVal pDoTax As Object = True, Optional ByVal pPending As String = "", Optional ByVal pMemo As String = "", Optional ByRef pOutInListID As String = "", Optional ByVal pBlanksOK As Boolean = False, Optional ByVal pRefNo As String = "", Optional ByVal pCFAR As Object = Nothing, Optional ByVal pAllowBlankRefNO As Boolean = False, Optional ByVal pLineAmt As String = "", Optional ByVal pPayingNo As String = "", Optional ByVal pPayingId As String = "", Optional ByVal pAllowDups As Boolean = False, Optional ByVal pPaymentMethod As String = "", Optional ByVal pDepositTo As String = "", Optional ByRef pDepositToId As String = "", Optional ByVal pTxnId As String = "", Optional ByRef pOutInAddObj As Intuit.Ipp.Data.Payment = Nothing, Optional ByVal pAutoApply As Boolean = False, Optional ByRef pOutReason As String = "") As Boolean
        Const VBRtnHnd = 2, VBFuncName = "ReceivePaymentLineAddSub"
        Dim Resp As Integer = 0, TInt1 As Integer = 0, TInt2 As Integer = 0, TxnID As Integer = 0
        Dim CustomerId As Integer = 0, ERLItemRet As Intuit.Ipp.Data.Item = Nothing
        Dim V As Object = Nothing, X As String = "", Y As String = "", Z As String = ""
        Dim XX As String = "", OrigTxnId As String = "", rtn As Boolean = False
        Dim Amt As Decimal = 0, AddObj As Boolean
        Dim TotalAmt As String, TAmt As String, TQty As String = ""
        Dim TQty1 As String = "", TSite As String = "", PayingTxnId As String
        Dim InventorySiteIDExists As Boolean
        Dim X1 As String = "", X2 As String = ""
        Dim IsInventoryPart As Boolean = False
        Dim LineAmt As Decimal = 0
        rtn = False
        On Error GoTo ERH
        ' AddObj records whether the payment object was missing on entry; in that case the header
        ' made in this call already takes pTotalAmt, so pAdd2TotalAmt is not added to it.
        AddObj = pOutReceivePaymentAdd Is Nothing
        pOutReason = ""

        fnDebug("ReceivePayment Line Add Sub entered " & pName & "," & pOutInCustListID & "," & pLineAmt & "," & pDate, 5, False, True, True, False, False)
        PayingTxnId = pPayingId
        ' The paid transaction id prefers pPayingId; for example, pPayingId "" and pTxnId "145"
        ' link the line to transaction 145.
        If pPayingId = "" AndAlso pTxnId <> "" Then PayingTxnId = pTxnId
        If Doing <> "L" OrElse pOutReceivePaymentAdd Is Nothing Then
            If Not ReceivePaymentAddSub(pOutReceivePaymentAdd, pName, pDate:=pDate, pRefNo:=pRefNo, pTotalAmt:=pTotalAmt, pPaymentMethod:=pPaymentMethod, pMemo:=pMemo, pDepositTo:=pDepositTo, pDepositToId:=pDepositToId, pAccntRec:=pAccntRec, pARAccntListID:=pAccntRecId, pAllowDups:=pAllowDups, pAllowBlankRefNo:=pAllowBlankRefNO, pOutRetObj:=pOutInAddObj, pOutReason:=pOutReason) Then
                pOutReason = "ReceivePayment Add sub Failed " & pOutReason
                GoTo xit
            End If
        End If
        Doing = "L"
        ' The line is linked to the paid transaction with type "Invoice" and reference pPayingNo.
        ' On failure the function returns False without logging at xit.
        If Not QBAPIV3Cl.QBAPIPaymentLineAddSub(pLineAR, "", pDesc, pLineAmt, "", False, False, True, pPayingNo, PayingTxnId, "Invoice", pOutReason) Then
            Resp = 2
            Exit Function
        End If

        LineAmt = 0
        ' Raises the header total on an existing payment: with TotalAmt 100 and pAdd2TotalAmt
        ' "25.50", FixVal gives 25.50, QBGetVal reads 100, and 125.50 is written back. The total
        ' is also flagged as specified so the new value is sent.
        If pAdd2TotalAmt <> "" AndAlso AddObj = False Then
            D = FixVal(pAdd2TotalAmt, False, True)
            QBGetVal(pOutReceivePaymentAdd.TotalAmt, LineAmt, False, False, False)
            LineAmt = D + LineAmt
            pOutReceivePaymentAdd.TotalAmt = LineAmt : pOutReceivePaymentAdd.TotalAmtSpecified = True
        End If

        WhereAt = "ILAS, no qty DEs "
        If bQBLineDEsNotSupported = False AndAlso Not IsNothing(pCFAR) Then
            QBCustomerFields.DEAddSub(ReceivePaymentLineAdd, pCFAR, "")
        End If

        ReceivePaymentLineAddSub = True
xit:
        fnDebug("ReceivePayment Line Add Sub Exit " & ReceivePaymentLineAddSub & " " & pOutReason & " amt=" & pLineAmt, 5, False, True, True, False, False)
        Exit Function
ERH:
        Ern = Err.Number : Erd = Err.Description
        Msg = "ReceivePayment Add Line Sub Err=" & Ern & " " & Erd
        ' Unlike the other overload, only error 438 is skipped with Resume Next here;
        ' qbErrNotInVer goes on to the testing stop or the error report.
        If Ern = 438 Then
            If MyTesting Then Stop
            Resume Next
        End If
        If MyTesting Then
            L = 0 : Stop
            Select Case L
                Case 0
                    Resume
                Case 1
                    Return False
                Case 2 ' Or does not exist in quickbooks (Edit Or Delete), ignore and couintue
                    Resume Next
            End Select
        End If
        Msg = "Unable to complete ReceivePayment Line Add " & vbCrLf & Msg
        pOutReason = Msg
        pOutReason = Msg
        ' Outside testing, the error is reported, and a Cancel left in RetB sets the abort status
        ' text; the function then returns False through xit.
        DoErrorsNoReturnStd(Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
        If RetB = MsgBoxResult.Cancel Then formMainlblMsgText = "Operation aborted (ILA38)"
        Resume xit
    End Function
End Class
