Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.QueryFilter
Imports QBOAPIV3VS2010.CommonStubNew

Partial Public Class QBCommonCL

    'This QBO class should be renamed from Estimate due to a C# conflict so that it lines up with the QB one here


#Region "QB API Version 3.0 Analog to the DLL Version 2"

    Public Function GetFromQBAddTransLines(ByRef pTransAdd As Object, Optional ByRef pOutTotalLineAmtDbl As Double = 0, Optional ByRef pOutLineFnAR As String() = Nothing, Optional ByRef pOutLineNamesAR As String() = Nothing, Optional ByRef pOutLineDescAR As String() = Nothing, Optional ByRef pOutLineOrTypeAR As Intuit.Ipp.Data.ItemTypeEnum() = Nothing, Optional ByRef pOutLineRateStrAR As String() = Nothing, Optional ByRef pOutLineAmtStrAR As String() = Nothing, Optional ByRef pOutLineQtyStrAR As String() = Nothing, Optional ByRef pOutLineTaxCodeAR As String() = Nothing, Optional ByRef pOutLineInventorySiteAR As String() = Nothing, Optional ByRef pOutLineCnt As Integer = 0, Optional ByRef pOutTotalQtyDbl As Double = 0, Optional ByVal pUpper As Boolean = True, Optional ByRef pOutReason As String = "") As Boolean
        Dim Cnt As Integer = 0, DBA1 As Integer = 0, DBA2 As Integer = 0
        Dim StrAR As String, RetStr As String, LineItemGrp As String, LineDescGrp As String, LineItemRate As String, LineTaxCode As String
        Dim pTALines0 As Object
        Dim pTALines0a As String, LineAmtKeyStr As String, Pos1 As Integer    ' MUST BE CALLED BY THE SAME NAME
        Dim Qty As String = "", Item As String = "", Desc As String = "", Amt As String = "", Rate As String = "", LineInventSite As String = ""

        Dim NotSupportedStr = "Get From QuickBooks Add Trans Lines Not supported "
        fnDebug(NotSupportedStr, 5, False, True, True, False, False)
        Return True

        On Error GoTo L2
        pOutReason = ""
        StrAR = pTransAdd.ToString
        sAR = Split(StrAR, ".")
        If sAR.Length > 0 Then
            StrAR = sAR(sAR.Length - 1)
        End If
        pOutLineFnAR = Nothing
        pOutLineNamesAR = Nothing
        pOutLineOrTypeAR = Nothing
        pOutLineRateStrAR = Nothing
        pOutLineDescAR = Nothing
        pOutLineTaxCodeAR = Nothing
        pOutLineInventorySiteAR = Nothing
        pOutLineAmtStrAR = Nothing
        pOutLineQtyStrAR = Nothing
        pOutTotalLineAmtDbl = 0
        pOutTotalQtyDbl = 0
        pOutLineCnt = 0
        Dim pTALines0b As Integer = 0
        pTALines0 = pTransAdd
        pTALines0b = pTALines0.Count
        DBA1 = pTALines0.Count - 1 'just in case there are multiple trans recs
        pOutLineCnt = DBA1
        ReDim pOutLineFnAR(DBA1)  'base 0
        ReDim pOutLineNamesAR(DBA1)  'base 0
        ReDim pOutLineOrTypeAR(DBA1)
        ReDim pOutLineRateStrAR(DBA1)
        ReDim pOutLineDescAR(DBA1)
        ReDim pOutLineTaxCodeAR(DBA1)
        ReDim pOutLineInventorySiteAR(DBA1)
        ReDim pOutLineAmtStrAR(DBA1)
        ReDim pOutLineQtyStrAR(DBA1)
        For DBA1 = 0 To pOutLineCnt
            pOutLineOrTypeAR(DBA1) = CType(-4, ItemTypeEnum) 'so will know if read qty,rate,amt
        Next

        GetFromQBAddTransLines = True
L1:
        NotSupportedStr = "Get From QBAdd Trans Exit " & GetFromQBAddTransLines & " " & pOutReason
        fnDebug(NotSupportedStr, 5, False, True, True, False, False)
        Return GetFromQBAddTransLines

L2:
        Ern = Err.Number : Erd = Err.Description
        pOutReason = "Get From QBAdd Trans Err=" & Ern & " " & Erd
        If MyTesting Then
            L = 0
            Debugger.Break()
            If L = 0 Then Resume
            RetB = 2
            Return False
            Resume
        End If
        pOutReason = Msg
        DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & pOutReason, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Resume L1

    End Function


    'Note not built Return Data, just read it. TRANS rec is constantly changing and would be nearly impossible to make it consistent in transformation
    '(see pTransRet As Object the ByREF param) in programming code for if accessed over a 2 year period from 2013-2015. Since this routine only reads it once when
    'doing the report, it picks out it's info real time and is unaffected by subsequent version changes in QB or codes in changes in Intuit 2013-2015
    Public Function GetFromQBRetTransLines(ByRef pTransRet As Object, Optional ByRef pOutTotalAmtDbl As Double = 0, Optional ByRef pOutTotalLineAmtDbl As Double = 0, Optional ByRef pOutLineFnAR As String() = Nothing, Optional ByRef pOutLineNamesAR As String() = Nothing, Optional ByRef pOutLineDescAR As String() = Nothing, Optional ByRef pOutLineOrTypeAR As Intuit.Ipp.Data.ItemTypeEnum() = Nothing, Optional ByRef pOutLineRateStrAR As String() = Nothing, Optional ByRef pOutLineAmtStrAR As String() = Nothing, Optional ByRef pOutLineQtyStrAR As String() = Nothing, Optional ByRef pOutLineTaxCodeAR As String() = Nothing, Optional ByRef pOutLineInventorySiteAR As String() = Nothing, Optional ByRef pOutLineCnt As Integer = 0, Optional ByVal pUpper As Boolean = True, Optional ByRef pOutReason As String = "") As Boolean
        Dim Cnt As Integer = 0, DBA1 As Integer = 0, DBA2 As Integer = 0
        Dim StrAR As String, RetStr As String = "", LineItemGrp As String = "", LineDescGrp As String, LineItemRate As String, LineTaxCode As String
        Dim pTALines0 As Object, pTALines1 As Object, pTALines2 As Object
        Dim pTALines0a As String, LineAmtKeyStr As String, Pos1 As Integer    ' MUST BE CALLED BY THE SAME NAME
        Dim Qty As String = "", Item As String = "", Desc As String = "", Amt As String = "", Rate As String = "", LineInventSite As String = ""

        On Error GoTo L2
        pOutReason = ""
        pOutLineFnAR = Nothing
        pOutLineNamesAR = Nothing
        pOutLineOrTypeAR = Nothing
        pOutLineRateStrAR = Nothing
        pOutLineDescAR = Nothing
        pOutLineTaxCodeAR = Nothing
        pOutLineInventorySiteAR = Nothing
        pOutLineAmtStrAR = Nothing
        pOutLineQtyStrAR = Nothing
        pOutTotalLineAmtDbl = 0
        pOutTotalAmtDbl = 0
        pOutLineCnt = 0

        Dim pTALines0b As Integer

        If pTransRet Is Nothing Then
            pOutReason = "Trans Ret is Nothing "
            GoTo L1
        End If

        pTALines0b = 0
        pTALines0a = pTransRet.type.ToString()
        If pTALines0a.StartsWith("I") Then
            pTALines0 = pTransRet.ORInvoiceLineRetList
        ElseIf pTALines0a.StartsWith("SalesR") Then
            pTALines0 = pTransRet.ORSalesReceiptLineRetList
        ElseIf pTALines0a.StartsWith("SalesO") Then
            pTALines0 = pTransRet.ORSalesOrderLineRetList
        ElseIf pTALines0a.StartsWith("Estimate") Then
            pTALines0 = pTransRet.OREstimateLineRetList
        Else
            pOutReason = "Unsupported type"
            GoTo L1
        End If

        pTALines0b = pTALines0.Count
        DBA1 = pTALines0.Count - 1 'just in case there are multiple trans recs
        pOutLineCnt = DBA1
        ReDim pOutLineFnAR(DBA1)  'base 0
        ReDim pOutLineNamesAR(DBA1)  'base 0
        ReDim pOutLineOrTypeAR(DBA1)
        ReDim pOutLineRateStrAR(DBA1)
        ReDim pOutLineDescAR(DBA1)
        ReDim pOutLineTaxCodeAR(DBA1)
        ReDim pOutLineInventorySiteAR(DBA1)
        ReDim pOutLineAmtStrAR(DBA1)
        ReDim pOutLineQtyStrAR(DBA1)
        For DBA1 = 0 To pOutLineCnt
            pOutLineOrTypeAR(DBA1) = CType(-4, ItemTypeEnum) 'so will know if read qty,rate,amt
        Next

        '-------- TRANS REC LINES (done this way so auto null if not there) --------
        For DBA1 = 0 To pTALines0.Count - 1
            If pTALines0a.StartsWith("I") Then
                '10/26/2015 the regular or group level but multiple lines are all in ORRet
                pTALines1 = pTALines0(DBA1).InvoiceLineRet
                pTALines2 = pTALines0(DBA1).InvoiceLineGroupRet
            ElseIf pTALines0a.StartsWith("SalesR") Then
                '10/26/2015 the regular or group level but multiple lines are all in ORRet
                pTALines1 = pTALines0(DBA1).SalesReceiptLineRet
                pTALines2 = pTALines0(DBA1).salesreceiptlineGroupRet
            ElseIf pTALines0a.StartsWith("SalesO") Then
                '10/26/2015 the regular or group level but multiple lines are all in ORRet
                pTALines1 = pTALines0(DBA1).SalesOrderLineRet
                pTALines2 = pTALines0(DBA1).SalesOrderLineGroupRet
            ElseIf pTALines0a.StartsWith("Estimate") Then
                '10/26/2015 the regular or group level but multiple lines are all in ORRet
                pTALines1 = pTALines0(DBA1).EstimateLineRet  '10/26/2015 was OREstimateLineRet but that is the count, the code below gets the array element. The Estimate level is on the list, the OR are the Lines!
                pTALines2 = pTALines0(DBA1).EstimateLineGroupRet
            Else
                pOutReason = "Unsupported type"
                GoTo L1
            End If
            pOutLineOrTypeAR(DBA1) = pTALines0(DBA1).ortype
            '*******NOTE: PTALines0a = Invoice, SalesReceipt, Estimate or SalesOrder
            '               .InvoiceLineRet
            '               .InvoiceLineRetList becomes {qbo_Invoice.QBOAPIV3VS2010.InvoiceLineRet}
            If Not pTALines1 Is Nothing Then '"item" has values from QB
                QBGetValFN(pTALines1.ItemRef, pOutLineFnAR(DBA1), False, pUpper)
                pOutLineNamesAR(DBA1) = pOutLineFnAR(DBA1)
                If pOutLineFnAR(DBA1).Contains(":") Then
                    sAR = Split(pOutLineFnAR(DBA1), ":")
                    'just the last name as sAR = subname1:subname2:name3 and name3 is the descriptive name we want to group by, total, and subtotal on
                    If sAR.Length > 1 Then
                        pOutLineNamesAR(DBA1) = sAR(sAR.Length - 1)
                    End If
                End If
                QBGetVal(pTALines1.Desc, pOutLineDescAR(DBA1), False, False, False)
                QBGetVal(pTALines1.ORRate.Rate, pOutLineRateStrAR(DBA1), False, False, False)
                QBGetVal(pTALines1.Amount, pOutLineAmtStrAR(DBA1), False, False, False)
                QBGetVal(pTALines1.Quantity, pOutLineQtyStrAR(DBA1), False, False, False)
                QBGetValFN(pTALines1.SalesTaxCodeRef, pOutLineTaxCodeAR(DBA1), False, False)

                If IsInventorySitesSupported = True Then
                    QBGetValFN(pTALines1.InventorySiteRef, pOutLineInventorySiteAR(DBA1), False, False)
                End If

            ElseIf Not pTALines2 Is Nothing Then '"item" has values from QB
                QBGetValFN(pTALines2.ItemGroupRef, LineItemGrp, False, False)
                QBGetVal(pTALines2.ItemGroupRef.Type, RetStr, False, False, False)
                QBGetVal(pTALines2.Quantity, pOutLineQtyStrAR(DBA1), False, False, False)
            Else
                QBGetVal(pTALines1.Desc, Desc, False, False, False)
                'there is no amount, just a desc line item with the amount in the subsequent item
            End If
            pOutTotalLineAmtDbl = pOutTotalLineAmtDbl + Val(pOutLineAmtStrAR(DBA1))
        Next

        '-------- TRANS REC --------

        GetFromQBRetTransLines = True
L1:
        RetStr = "Get From QBRet Trans Exit " & GetFromQBRetTransLines & " " & pOutReason
        fnDebug(RetStr, 5, False, True, True, False, False)
        Return GetFromQBRetTransLines

L2:
        Ern = Err.Number : Erd = Err.Description
        pOutReason = "Get From QBRet Trans Err=" & Ern & " " & Erd
        If MyTesting Then
            Debugger.Break()
            Resume
        End If
        If pOutReason = "" Then pOutReason = Msg
        DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & pOutReason, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Resume L1

    End Function


#End Region

End Class
