' Adds one item line to a credit memo being built in memory, first creating the credit memo header
' unless the shared Doing mode is "L". A taxable flag is turned into a tax code name before the
' line is built, so the line builder gets a name to use. The line goes to QBAPIAddSalesLine
' together with the caller's pLineAR list. Custom fields are attached afterwards when supported.
' Errors are reported through the shared error dialog and end in a False result.
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.DataService
Imports DevDefined.OAuth
Imports Intuit.Ipp.LinqExtender
Imports Intuit.Ipp.Security

Partial Public Class QBCommonCL

    'LI/LT/L

    Public Function CreditMemoLineAddSub(ByRef pLineAR As List(Of Intuit.Ipp.Data.Line), ByVal pName As String, Optional ByVal pDate As String = "", Optional ByVal pServiceDate As String = "", Optional ByVal pItem As String = "", Optional ByVal pQty As String = "", Optional ByVal pPrice As String = "", Optional ByVal pAmt As String = "", Optional ByVal pDesc As String = "", Optional ByVal pDoTax As Boolean = True, Optional ByVal pTaxableStr As String = "", Optional ByVal pPending As String = "", Optional ByVal pShipMethod As String = "", Optional ByVal pTemplate As String = "", Optional ByVal pRep As String = "", Optional ByVal pClass As String = "", Optional ByVal pClassListID As String = "", Optional ByVal pLineClass As String = "", Optional ByVal pLineClassListID As String = "", Optional ByVal pGroup As Boolean = False, Optional ByVal pPONum As String = "", Optional ByVal pMemo As String = "", Optional ByRef pOutInListID As String = "", Optional ByVal pBlanksOK As Boolean = False, Optional ByVal pRefNo As String = "", Optional ByRef pCFAR As Object = Nothing, Optional ByRef pOutInItemListID As String = "", Optional ByVal pTaxCode As String = "", Optional ByRef pOutInTaxCodeId As String = "", Optional ByVal pApplyToRefNo As String = "", Optional ByVal pApplyToTxnID As String = "", Optional ByVal pAllowBlankRefNO As Boolean = False, Optional ByVal pUOM As String = "", Optional ByVal pOutLineObj As Intuit.Ipp.Data.Line = Nothing, Optional ByVal pInventorySite As String = "", Optional ByRef pOutReason As String = "") As Boolean
        '12/15/10 From alvilix CreditMemoAdd in QBAPIV3Base - except create of QBO line
        Dim I As Integer
        Dim J As Integer = 0
        Dim K As Integer = 0
        Dim M As Integer = 0
        Dim N As Integer = 0
        Dim O As Integer = 0
        Dim P As Integer = 0
        Dim QBTaxLineData As Intuit.Ipp.Data.TxnTaxDetail
        Dim TaxLineAdded As Boolean
        Dim DateOnly As String = ""
        Dim srvcDateOnly, devErrDesc As String
        Dim iiSalesItemLineDetail As Intuit.Ipp.Data.SalesItemLineDetail
        Dim SNs As String = ""
        srvcDateOnly = ""
        devErrDesc = ""
        TaxLineAdded = False
        ' Errors jump to ErrHandler, which either resumes or ends at FINISHED with a False result.
        On Error GoTo ErrHandler
        pOutLineObj = Nothing
        iiSalesItemLineDetail = New Intuit.Ipp.Data.SalesItemLineDetail
        fnDebug("CreditMemo Line Add Sub entered " & pName & "," & pServiceDate & "," & pItem, 5, False, True, True, False, False)
        ' Taxable text is matched on its first character after upper-casing. For example "yes",
        ' "True" or "1" count as taxable, while "No" or "0" leave pTaxCode unchanged. With neither
        ' a code name nor an id, a taxable line gets the default taxable code.
        If pTaxCode = "" AndAlso pOutInTaxCodeId = "" AndAlso pTaxableStr <> "" Then
            If pTaxableStr.ToUpper.StartsWith("Y") OrElse
                pTaxableStr.ToUpper.StartsWith("T") OrElse
                pTaxableStr.ToUpper.StartsWith("1") Then
                pTaxCode = QBAPIV3Cl.TaxCodeTaxDefault
            End If
        ElseIf pOutInTaxCodeId <> "" AndAlso pTaxableStr <> "" Then
            If pTaxableStr.ToUpper.StartsWith("Y") OrElse
               pTaxableStr.ToUpper.StartsWith("T") OrElse
               pTaxableStr.ToUpper.StartsWith("1") Then
                J = QBAPIV3Cl.GetTaxCodeNdx("", False, pOutInTaxCodeId, "")
                If J < 0 Then
                    pOutReason = ("Tax Code Id not found " & pOutInTaxCodeId & " " & pName)
                    GoTo FINISHED
                Else
                    pTaxCode = QBAPIV3Cl.TaxCodeAR(J)
                End If
            End If
        End If
        ' In "L" mode no header is created and only the line is added. In any other mode the
        ' header is created first, and a failure there returns False before a line is built.
        If Doing <> "L" Then
            If Not Me.CreditMemoAddSub(pName, pDate, "", "", pPending, pOutInListID, pTemplate, "", pShipMethod, pRep, pClass, pClassListID, pPONum, "", pRefNo, pAllowBlankRefNO, False, False, "", "", Nothing, Nothing, "", "", Nothing, True, False, "", "", "", "", "", "", Nothing, pOutReason) Then
                GoTo FINISHED
            End If
        End If
        fnDebug("CreditMemo Line Add Sub  2 entered " & pName & "," & pDate & "," & pItem, 5, False, True, True, False, False)
        ORItemRet = Nothing
        ' A False result returns at once, with whatever reason the line builder put in pOutReason.
        If QBAPIV3Cl.QBAPIAddSalesLine(ORItemRet, pLineAR, pItem, "", pDesc, pPrice, pQty, Nothing, Nothing, pTaxCode, pOutInTaxCodeId, "", pServiceDate, pClass, Nothing, Nothing, Nothing, Nothing, Nothing, False, pOutReason) = False Then
            Return False
        End If
        WhereAt = "ILAS, no qty DEs "
        ' Custom fields in pCFAR are applied only when line-level custom fields are supported and
        ' the caller supplied some.
        If Not bQBLineDEsNotSupported Then
            If Not IsNothing(pCFAR) Then
                QBCustomerFields.DEAddSub(InvoiceLineAdd, pCFAR, "")
            End If
        End If
        Return True

FINISHED:
        Return False

ErrHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "CreditMemo Add Line Sub Err=" & Ern & " " & Erd
        ' Runtime error 438, a member the object does not support, is passed over and execution
        ' continues at the next statement.
        If Ern = 438 Then
            If MyTesting Then Stop
            Resume Next
        End If
        ' In testing the debugger stops so L can be set: 0 retries the failing statement and 1
        ' skips it.
        If MyTesting Then
            L = 0
            Stop
            If L = 0 Then Resume
            If L = 1 Then Resume Next
        End If
        Msg = "Unable to complete CreditMemo Line Add " & vbCrLf & Msg
        pOutReason = Msg
        ' Otherwise the error is shown with Yes, No and Cancel choices. A Cancel answer in the
        ' shared RetB only changes the main status text, and the function still returns False
        ' through FINISHED.
        DoErrorsNoReturnStd(Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
        If RetB = MsgBoxResult.Cancel Then
            formMainlblMsgText = "Operation aborted (ILA38)"
        End If
        Resume FINISHED

End Function

End Class
