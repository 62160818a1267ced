Partial Public Class QBCommonCL

    '     Return the Line Object
    '     "Type" property must exist and be set to "Invoice", "Estimate", "SalesReceipt" or "SalesOrder"
    '     pReq is the Request message set object                                              IN
    '     pItemFN is the Item FullName                                                        IN
    '     pNdx is Which Ndx number is desired (start with 1)                                  IN
    '     Returned is the Fine Line object or Null                                            OUT, returned
    '     pOutReason is a brief description Of the Processing                                 OUT

    Public Function FindLineObjectInRequestMsgSet(ByRef pReq As Object, ByRef pItemFN As String, Optional ByRef pNdx As Integer = 1,
                             Optional ByRef pOutReason As String = "") As Object

        Dim RequestMsgSetList As Object
        Dim LineObj As Object
        Dim j As Integer
        Dim MyType As String
        Dim tmpLineObj As Object
        Dim tmpItem As String = ""
        Dim MyItem As String

        Dim MyTypeL As String
        Dim cPos As Integer

        Dim MyName As String = ""
        Dim MyRefN As String
        Dim MyCust As String
        Dim MyVend As String
        Dim MySIN As String

        Dim MyTypeInv As String
        Dim tmpReqObj As Object

        On Error GoTo ErrHandler
        MyItem = UCase(Trim(pItemFN))
        If MyItem = "" Then
            GoTo Exit1
        End If
        RequestMsgSetList = pReq.RequestList
        LineObj = pReq.RequestList(pNdx)
        MyType = LineObj.Type.ToString

        MyTypeInv = Microsoft.VisualBasic.Left(MyType, 1)  ' I or E, else SalesO or SalesR
        Select Case MyTypeInv
            Case "I"
            Case "E"
            Case Else
                If Microsoft.VisualBasic.Left(MyType, 6) = "SalesO" Then
                ElseIf Microsoft.VisualBasic.Left(MyType, 6) = "SalesR" Then
                Else
                    pOutReason = "Invalid type " & MyType
                    GoTo Exit1
                End If
        End Select

        j = RequestMsgSetList.Count
        For j = 0 To (RequestMsgSetList.Count - 1)
            tmpReqObj = RequestMsgSetList(j)
            Select Case MyTypeInv
                Case "I"
                    tmpLineObj = tmpReqObj.InvoiceLineAdd
                Case "E"
                    tmpLineObj = tmpReqObj.EstimateLineAdd
                Case Else
                    If Microsoft.VisualBasic.Left(MyType, 6) = "SalesO" Then
                        tmpLineObj = tmpReqObj.SalesOrderLineAdd
                    ElseIf Microsoft.VisualBasic.Left(MyType, 6) = "SalesR" Then
                        tmpLineObj = tmpReqObj.SalesReceiptLineAdd
                    Else
                        pOutReason = "Invalid type " & MyType
                        GoTo Exit1
                    End If
            End Select
            If tmpLineObj Is Nothing Then
                GoTo NextJ
            End If
            tmpItem = UCase(tmpLineObj.Itemref.name)
            If tmpItem = MyItem Then
                FindLineObjectInRequestMsgSet = tmpLineObj
                GoTo Exit1
            End If
NextJ:
        Next j
        pOutReason = "Item Not Found " & pItemFN

Exit1:
        fnDebug("Fine Line Object In Request msg Set exit " & FindLineObjectInRequestMsgSet & " " & pOutReason, 5, False, True, True, False, False)
        Exit Function

ErrHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Get Vendor Ndx Err=" & CStr(Ern) & " " & Erd
        If MyTesting Then
            Stop
            If Ern = 438 Or Ern = qbErrNotInVer Then
                CurrencyNdx = -33
                Resume Next
            End If
            Resume
        End If
        If Ern = 438 Or Ern = qbErrNotInVer Then
            CurrencyNdx = -33
            Resume Next
        End If
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Resume Exit1
    End Function

    Public Function GetQtyOnHandFrom(ByRef pLineItemObj As Intuit.Ipp.Data.Line, Optional ByRef pOffset As Short = 0,
                                     Optional ByRef pOutReason As String = "") As Double

    End Function

    Public Function AdjustQtyForExistingItem() As Boolean

    End Function
    ' INPUT:
    '     pName is string name of vendor or other name                No Default                  
    '     pDate is order date                                         No Default        
    '     pNameId is the Quickbooks ListID of the Vendor (Name)    IN
    '     pNameTypeStr is either vendor or customer or other         
    '     pRefNo is string PO Number                                  If given then use for Search & assign
    '                                                                 If not, then assign  
    '                                                                         pRefNo = NextTxnNumberAsString  
    '     pAddrAR() is given ship to address as a multi-line string     For example: pAddrAR = Split(MyAddrDescription, vbCrLf)
    '                                                                    or pAddrAR(1) = "Attn Receiving"   
    '                                                                       pAddrAR(2) = "Street address"   
    ' OUTPUT:
    '     pOutCheckAdd     returned check object                        OUT
    ' INPUT/OUTPUT
    '     pMemo            used for both input and output              
    '     pDepartment      used for both input and output              
    '     pOutInClassID    input is Class Name,                        OUT (pInClassID is (legacy) input)
    '                      output is Quickbooks' ListID of the class 
    '     pOutInAccntId       input is bank from full name,               OUT
    '                      output is Quickbooks' fullname
    '     pOutInDepartmentID    input is department name
    '                      output is Quickbooks' ListID of department
    '     pSetToPrint      (If set true) then setPrint status          
    '     pAmt             amount of check (optional)                  OUT 
    Public Function CheckAddSub(ByRef pName As String, ByRef pDate As String, Optional ByVal pNameId As String = "",
                              Optional ByVal pNameTypeStr As String = "Vendor",
                              Optional ByRef pRefNo As String = "",
                              Optional ByRef pAddrAR() As String = Nothing,
                              Optional ByRef pMemo As String = "",
                              Optional ByVal pClass As String = "",
                              Optional ByRef pOutInClassID As String = "",
                              Optional ByRef pAccntFrom As String = "",
                              Optional ByRef pOutInAccntId As String = "",
                              Optional ByVal pDepartment As String = "",
                              Optional ByRef pOutInDepartmentID As String = "",
                              Optional ByRef pSetToPrint As Boolean = True,
                              Optional ByVal pPrintStatus As String = "",
                              Optional ByRef pRequestMsgSet As Object = Nothing,
                              Optional ByVal pAmt As String = "",
                              Optional ByRef pOutCheckAdd As Intuit.Ipp.Data.Purchase = Nothing,
                              Optional ByVal pAllowDupDocNum As Boolean = False,
                              Optional ByVal pIncludeQueryParam As List(Of String) = Nothing,
                              Optional ByRef pOutReason As String = "") As Boolean
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim k As Integer = 0
        Dim ndxA As Integer = 0
        Dim ndxJ As Integer = 0
        Dim Addr2 As String = ""
        Dim Addr3 As String = ""
        Dim Amt As Decimal
        Dim errStr As String
        Dim MyPrintStatus As Intuit.Ipp.Data.PrintStatusEnum
        Dim MyNameTypeStr As String = ""
        Dim [MyClass] As String = ""
        Dim Tmp1 As String = ""
        Dim tmpClass As String = ""
        Dim MyName As String = ""
        Dim MyAddr2 As String = ""
        Dim MyAddr3 As String = ""

        On Error GoTo ErrHandler
        pOutReason = ""
        fnDebug("Check Add Sub Entered " & pName & " " & pAccntFrom, 5, False, True, True, False, False)
        pOutCheckAdd = Nothing
        If pAccntFrom = "" AndAlso pOutInAccntId = "" Then
            pOutReason = "Bank from is missing "
            DoErrorsNoReturnCancelStop(pOutReason, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
            GoTo Exit1
        End If
        MyPrintStatus = -1
        If pPrintStatus <> "" Then
            If pPrintStatus <> "--NONE--" Then
                Select Case pPrintStatus.ToUpper
                    Case "PrintCompleted".ToUpper
                        MyPrintStatus = Intuit.Ipp.Data.PrintStatusEnum.PrintComplete
                    Case "NeedToPrint".ToUpper
                        MyPrintStatus = Intuit.Ipp.Data.PrintStatusEnum.NeedToPrint
                    Case "NotSet".ToUpper
                        MyPrintStatus = Intuit.Ipp.Data.PrintStatusEnum.NotSet
                    Case Else
                        MyPrintStatus = pPrintStatus
                End Select
            Else
                i = i
            End If
        ElseIf pSetToPrint = True Then
            MyPrintStatus = Intuit.Ipp.Data.PrintStatusEnum.NeedToPrint
        End If
        Call QBOpen("", True, False, "", False, True, "XML", "")

        Amt = 0.0
        If pAmt <> "" Then
            If (Not Decimal.TryParse(pAmt, Amt)) Then
                pOutReason = "Amount is not numeric " & pAmt
                GoTo Exit1
            End If
            D = Math.Abs(Val(pAmt))
            pAmt = CDec(D)
        End If
        CheckAddSub = QBAPIV3Cl.QBAPIPurchaseAddSub(pOutCheckAdd, pAmt, pNameTypeStr, Intuit.Ipp.Data.PaymentTypeEnum.Check, pNameId, pName,
                                      pAccntFrom, pOutInAccntId, pDepartment, pOutInDepartmentID, pDate, pRefNo, False, pMemo,
                                      pMemo, pClass, pOutInClassID, MyPrintStatus, pAddrAR, False, False, pAllowDupDocNum, pIncludeQueryParam, pOutReason)
Exit1:

        fnDebug("Check Add Sub Exit " & CheckAddSub & " " & pOutReason, 5, False, True, True, False, False)
        Exit Function
ErrHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Check Add Sub Err=" & Ern & " " & Erd & " " & WhereAt
        If Ern = qbErrNotInVer Then
            Resume Next
        End If
        If MyTesting Then
            Stop
            Resume
        End If
        Msg = "An internal errors has prevented this check from being imported " & vbCrLf & vbCrLf & Msg
        pOutReason = Msg
        pOutReason = Msg
        DoErrorsNoReturnCancelStop(Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
        If RetB = MsgBoxResult.Cancel Then
            formMainlblMsgText = "Canceled (CAS008421) " & Msg
        End If
        Resume Exit1
    End Function



    ' INPUT:
    '     pName is string name of vendor or other name                No Default                  
    '     pDate is order date                                         No Default        
    '     pNameId is the Quickbooks ListID of the Vendor (Name)    IN
    '     pNameTypeStr is either vendor or customer or other        
    '     pRefNo is string PO Number                                  If given then use for Search & assign
    '                                                                 If not, then assign  
    '                                                                         pRefNo = NextTxnNumberAsString  
    '     pAddrAR() is given ship to address as a multi-line string     For example: pAddrAR = Split(MyAddrDescription, vbCrLf)
    '                                                                    or pAddrAR(1) = "Attn Receiving"   
    '                                                                       pAddrAR(2) = "Street address"
    '     pAmt             amount of CreditCardCharge (optional)
    ' OUTPUT:
    '     pOutCreditCardAdd     returned CreditCard charge object            OUT
    ' INPUT/OUTPUT
    '     pMemo            used for both input and output              
    '     pDepartment      used for both input and output              
    '     pOutInClassID    input is Class Name,                        OUT (pInClassID is (legacy) input)
    '                      output is Quickbooks' ListID of the class 
    '     pOutInAccntId       input is bank from full name,            OUT
    '                      output is Quickbooks' fullname
    '     pOutInDepartmentID    input is department name
    '                      output is Quickbooks' ListID of department
    '     pSetToPrint      (If set true) then setPrint status          
    Public Function CreditCardChargeAddSub(ByRef pName As String, ByRef pDate As String, Optional ByVal pNameId As String = "",
                              Optional ByVal pNameTypeStr As String = "V",
                              Optional ByRef pRefNo As String = "",
                              Optional ByRef pAddrAR() As String = Nothing,
                              Optional ByRef pMemo As String = "",
                              Optional ByVal pClass As String = "",
                              Optional ByRef pOutInClassID As String = "",
                              Optional ByRef pAccntFrom As String = "",
                              Optional ByRef pOutInAccntId As String = "",
                              Optional ByVal pDepartment As String = "",
                              Optional ByRef pOutInDepartmentID As String = "",
                              Optional ByRef pSetToPrint As Boolean = True,
                              Optional ByVal pPrintStatus As String = "",
                              Optional ByRef pRequestMsgSet As Object = Nothing,
                              Optional ByVal pAmt As String = "",
                              Optional ByVal pCredit As Boolean = False,
                              Optional ByRef pOutCreditCardAdd As Intuit.Ipp.Data.Purchase = Nothing,
                              Optional ByVal pAllowDupDocNum As Boolean = False,
                              Optional ByVal pIncludeQueryParam As List(Of String) = Nothing,
                              Optional ByRef pOutReason As String = "") As Boolean
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim k As Integer = 0
        Dim ndxA As Integer = 0
        Dim ndxJ As Integer = 0
        Dim Addr2 As String = ""
        Dim Addr3 As String = ""
        Dim Amt As Decimal
        Dim errStr As String
        Dim MyPrintStatus As String
        Dim MyNameTypeStr As String = ""
        Dim [MyClass] As String = ""
        Dim Tmp1 As String = ""
        Dim tmpClass As String = ""
        Dim MyName As String = ""
        Dim MyAddr2 As String = ""
        Dim MyAddr3 As String = ""

        On Error GoTo ErrHandler
        pOutReason = ""
        fnDebug("CreditCard Add Sub Entered " & pName & " " & pAccntFrom, 5, False, True, True, False, False)
        pOutCreditCardAdd = Nothing
        If pAccntFrom = "" Then
            pOutReason = "Bank from is missing "
            pOutReason = Msg
            DoErrorsNoReturnCancelStop(pOutReason, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
            GoTo Exit1
        End If
        MyPrintStatus = ""
        errStr = ""
        If pPrintStatus <> "" Then
            MyPrintStatus = pPrintStatus
        ElseIf pSetToPrint = True Then
            MyPrintStatus = "NeedToPrint"
        End If
        Call QBOpen("", True, False, "", False, True, "XML", "")

        Amt = 0.0
        If pAmt <> "" Then
            If (Not Decimal.TryParse(pAmt, Amt)) Then
                pOutReason = "Amount is not numeric " & pAmt
                GoTo Exit1
            End If
            D = Math.Abs(Val(pAmt))
            pAmt = CDec(D)
        End If
        CreditCardChargeAddSub = QBAPIV3Cl.QBAPIPurchaseAddSub(pOutCreditCardAdd, pAmt, pNameTypeStr, Intuit.Ipp.Data.PaymentTypeEnum.CreditCard,
                                      pNameId, pName, pAccntFrom, pOutInAccntId, pDepartment, pOutInDepartmentID, pDate, pRefNo,
                                      False, pMemo, pMemo, pClass, pOutInClassID, -1, Nothing, pCredit, False, pAllowDupDocNum,
                                      pIncludeQueryParam, pOutReason)
Exit1:

        fnDebug("CreditCard Add Sub Exit " & CreditCardChargeAddSub & " " & pOutReason, 5, False, True, True, False, False)
        Exit Function
ErrHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "CreditCard Add Sub Err=" & Ern & " " & Erd & " " & WhereAt
        If Ern = qbErrNotInVer Then
            Resume Next
        End If
        If MyTesting Then
            Stop
            Resume
        End If
        Msg = "An internal errors has prevented this CreditCard from being imported " & vbCrLf & vbCrLf & Msg
        pOutReason = Msg
        pOutReason = Msg
        DoErrorsNoReturnCancelStop(Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
        If RetB = MsgBoxResult.Cancel Then
            formMainlblMsgText = "Canceled (CAS008421) " & Msg
        End If
        Resume Exit1
    End Function

End Class
