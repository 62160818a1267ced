' Copies caller values into QuickBooks Online SDK objects and grows the shared customer arrays.
' The QBSetVal family takes a target passed ByRef as a late-bound Object and asks it for
' GetMaxLength under On Error Resume Next. When that limit is positive the data is cut to it, and
' it can then be formatted as an amount before being written through SetAsString or by replacing
' the reference itself. Failures go into the shared Ern, Erd and msg fields, are copied to
' pOutReason and are reported through DoErrorsNoReturn; a Cancel answer left in RetB raises bStop
' so the caller's loop can halt. CheckCustomerBounds1 keeps the parallel Customer*AR arrays sized
' together around CustomerNdx.
Option Strict Off
Option Explicit On
Imports System.Math

Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.LinqExtender

Partial Public Class QBAPIV3Cl
    '**************************************************************************
    Public Function QBSetValRate(ByRef pObj As SalesItemLineDetail, _
                             ByVal pDat As Object, _
                             Optional ByVal pBlanksOK As Boolean = False, _
                             Optional ByVal pAsString As Boolean = False, _
                             Optional ByVal pAmtFormat As Boolean = False, _
                             Optional ByRef pOutReason As String = "") As Boolean
        ' Stores pDat as the detail's choice value and tags it with the ItemChoiceType member
        ' whose value is 2, so the SDK knows which element AnyIntuitObject carries. Returns True
        ' unless either assignment raises, in which case the error is reported and False comes
        ' back.
        On Error GoTo PROC_ERR

        pObj.AnyIntuitObject = pDat
        pObj.ItemElementName = CType(2, ItemChoiceType)

        Return (True)

PROC_ERR:
        Ern = Err.Number
        Erd = Err.Description
        msg = "QuickBooks Set Val Rate Err=" & Ern & " " & Erd
        ' With MyTesting set, execution breaks into the debugger at Stop instead of reporting the
        ' error.
        If MyTesting Then Stop : Exit Function : Resume
        pOutReason = msg
        DoErrorsNoReturn(msg, "CRITICAL" & vbTab & msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Return (False)
    End Function

    Public Sub QBSetValRef(ByRef pObj As Object, _
                           ByVal pDat As String, _
                           Optional ByVal pBlanksOK As Boolean = False, _
                           Optional ByVal pAsString As Boolean = False, _
                           Optional ByVal pAmtFormat As Boolean = False, _
                           Optional ByRef pOutReason As String = "")
        On Error GoTo PROC_ERR

        ' An empty pDat leaves the target untouched, whatever pBlanksOK says.
        If pDat = "" Then Exit Sub
        If Len(pDat) = 0 AndAlso Not pBlanksOK Then Exit Sub

        Dim mxl As Integer = 0
        ' GetMaxLength is late-bound, so a target without it raises; Resume Next then leaves mxl
        ' at 0 and no truncation happens. After a recorded error a retry that also fails sets -3,
        ' which likewise disables truncation.
        On Error Resume Next
        mxl = pObj.GetMaxLength
        If mxl <> 0 Then
            Ern = Err.Number
            Erd = Err.Description
            If Ern <> 0 Then
                mxl = pObj.GetMaxLength
                Ern = Err.Number
                Erd = Err.Description
                If Ern <> 0 Then
                    mxl = -3
                End If
            End If
        End If

        ' Only a positive limit truncates. With mxl = 5, "ABCDEFG" becomes "ABCDE" and a debug
        ' line is logged.
        If Len(pDat) > mxl AndAlso mxl > 0 Then
            msg = "Length Exceeded Maximum - truncating " & pDat
            fnDebug(msg, 5, False, True, True, False, False)
            pDat = Microsoft.VisualBasic.Left(pDat, mxl)
        End If

        Dim aDat As String = pDat
        ' Amount formatting goes through Val, so "12.5" becomes "12.50" and non-numeric text such
        ' as "abc" becomes "0.00".
        If pAmtFormat Then aDat = Format(Val(pDat), "0.00")
        ' From here a failure means the target rejected the value, so it goes to PROC_ERRC, whose
        ' message names the data and AccntAp.
        On Error GoTo PROC_ERRC
        If pAsString Then
            pObj.SetAsString(aDat)
        Else
            ' Without pAsString the caller's variable itself is replaced by the string, because
            ' pObj is ByRef.
            pObj = aDat
        End If

PROC_EXIT:
        Exit Sub
PROC_ERRC:
        Ern = Err.Number
        Erd = Err.Description
        msg = "Error - data (" & pDat & ") is not acceptable to " & AccntAp
        fnDebug(msg, 5, False, True, True, False, False)
        pOutReason = msg
        DoErrorsNoReturn(msg, "ERROR" & vbTab & CStr(InCntWorkingOn) & vbTab & msg, "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
        ' RetB is read after the prompt; Cancel sets bStop and a status text so the running batch
        ' can stop.
        If RetB = MsgBoxResult.Cancel Then
            bStop = True
            formMainlblMsgText = "Operation Stopped (QSV2057)"
        End If
        If MyTesting Then Stop : Exit Sub : Resume
        ' Resume clears the error state and leaves through PROC_EXIT, so the caller learns of the
        ' failure only through pOutReason.
        Resume PROC_EXIT
PROC_ERR_EXIT:
PROC_ERR:
        Ern = Err.Number
        Erd = Err.Description
        msg = "QuickBooks Set Val Ref err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume PROC_ERR_EXIT : Resume
        msg = msg & " Data=" & pDat
        pOutReason = msg
        DoErrorsNoReturn(msg, "ERROR" & vbTab & CStr(InCntWorkingOn) & vbTab & msg, "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
        If RetB = MsgBoxResult.Cancel Then
            bStop = True
            formMainlblMsgText = "Operation Stopped (QSV2057)"
        End If
        Resume PROC_ERR_EXIT
    End Sub
    Public Shared Function QBSetValNG( _
ByRef pObj As Object, _
ByVal pDat As String, _
Optional ByVal pBlankOK As Boolean = False) As Boolean
        ' Null or empty data is refused with False unless pBlankOK is set, in which case the empty
        ' value is written through.
        If String.IsNullOrEmpty(pDat) AndAlso Not pBlankOK Then _
        Return (False)
        pObj = pDat
        Return (True)
    End Function
    '**************************************************************************
    Public Shared Function QBSetVal( _
       ByRef pObj As Object, _
       ByVal pDat As Object, _
       Optional ByVal pBlanksOK As Boolean = False, _
       Optional ByVal pAsString As Boolean = False, _
       Optional ByVal pFormatAmt As Boolean = False, _
       Optional ByVal pCheckLen As Boolean = True, _
       Optional ByVal pFormatPrice As Boolean = False, _
       Optional ByRef pOutReason As String = "") As Boolean
        Dim datType As String = ""
        Dim lclMaxLength As Integer
        Dim strConverted As String = ""
        Dim pDatStr As String = ""

        'check if enumerated
        On Error Resume Next
        ' Converting pDat to text and taking its VarType run under Resume Next, so an object that
        ' cannot become a string does not stop the method. These values feed only the error
        ' messages.
        pDatStr = pDat
        Dim PDatTypeName As String = VarType(pDat).ToString
        Dim varTypeValue As Microsoft.VisualBasic.VariantType = VarType(pDat)
        On Error GoTo PROCER
        ' Nothing counts as success with the target left as it was. So does zero-length data,
        ' unless blanks are allowed.
        If IsNothing(pDat) Then
            Return (True)
        ElseIf Len(pDat) = 0 AndAlso Not pBlanksOK Then
            Return (True)
        Else
            strConverted = pDat
            lclMaxLength = 0
            If pCheckLen Then
                ' lclMaxLength was just set to 0, so the lookup always runs when pCheckLen is
                ' True. A target without GetMaxLength, such as an enumerated value, raises and
                ' gets -3, which skips truncation.
                On Error Resume Next
                'if it's an Enumerated this will fail
                If lclMaxLength <= 0 Then
                    lclMaxLength = pObj.GetMaxLength
                    Ern = Err.Number
                    Erd = Err.Description
                    If Ern <> 0 Then
                        lclMaxLength = -3
                    End If
                End If
            End If
            If lclMaxLength > 0 Then
                If Len(pDat) > lclMaxLength Then
                    msg = "Length Exceeded Maximum - truncating " & pDat
                    fnDebug(msg, 5, False, True, True, False, False)
                    pDat = Microsoft.VisualBasic.Left(pDat, lclMaxLength)
                End If
            End If
            Dim aDat As String = pDat
            ' pFormatAmt wins over pFormatPrice. "12.5" gives "12.50" either way, but "1.234567"
            ' gives "1.23" as an amount and "1.23457" as a price, because the price pattern keeps
            ' up to five decimals.
            If pFormatAmt Then
                aDat = Format(Val(pDat), "0.00")
            ElseIf pFormatPrice Then
                aDat = Format(Val(pDat), "0.00###")
            End If
            On Error GoTo PROCCER
            If pAsString Then
                pObj.SetAsString(aDat)
            Else
                ' The formatted string is written only when a format flag is set; otherwise the
                ' possibly truncated pDat goes in unchanged.
                pObj = IIf(pFormatAmt OrElse pFormatPrice, aDat, pDat)
            End If
        End If
        Return (True)

' Reached only through Resume from a handler, so after any error the function returns its default
' False.
PROCERR_EXIT:
        Exit Function
PROCCER:
        Ern = Err.Number
        Erd = Err.Description
        msg = "Error - data (" & pDat & ") is not acceptable to " & AccntAp & ", rec=" & CStr(InCntWorkingOn) & vbCrLf & CStr(Ern) & " " & Erd & " type=" & datType & " vartype=" & PDatTypeName & " " & varTypeValue
        'the alternative the treat as an error and popups especially on blank data if duplicate prop is listed
        fnDebug(msg, 5, False, True, True, False, False)
        pOutReason = msg
        DoErrorsNoReturn(msg, "ERROR" & vbTab & CStr(InCntWorkingOn) & vbTab & msg, "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
        If RetB = MsgBoxResult.Cancel Then
            bStop = True
        End If
        If MyTesting Then Stop : GoTo PROCERR_EXIT : Resume
        Resume PROCERR_EXIT
PROCER:
        Ern = Err.Number
        Erd = Err.Description
        msg = "QuickBooks Set Val err=" & Ern & " " & Erd & " data=" & pDatStr & " amt format=" & CStr(pFormatAmt) & " type=" & datType
        If MyTesting Then Stop : GoTo PROCERR_EXIT : Resume
        pOutReason = msg
        DoErrorsNoReturn(msg, "ERROR" & vbTab & CStr(InCntWorkingOn) & vbTab & msg, "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
        If RetB = MsgBoxResult.Cancel Then
            bStop = True
        End If
        Resume PROCERR_EXIT
    End Function
    '**************************************************************************
    Public Sub QBAddVal(ByRef pObj As Object, _
                        ByRef pDat As Object, _
                        Optional ByRef pAsString As Boolean = False, _
                        Optional ByRef pOutReason As String = "")

        ' pDat is ByRef, so the caller also receives the trimmed value; data that is blank after
        ' trimming assigns nothing.
        pDat = Trim(pDat)
        If pDat = "" Then Exit Sub

        On Error GoTo PROC_ERR
        pObj = pDat

        Exit Sub
PROC_ERR:
        Ern = Err.Number
        Erd = Err.Description
        msg = "QuickBooks Add Val Err=" & Ern & " " & Erd
        ' For this one error number the message is prefixed with the rejected transaction string.
        If Ern = -2147220734 Then
            msg = "Invalid Trans string " & pDat & vbCrLf & msg
        End If
        pOutReason = msg
        DoErrorsNoReturn(msg, "ERROR" & vbTab & vbTab & vbTab & msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
    End Sub
    Public Shared Sub QBSetValFN(ByRef pObj As Object, ByRef pDat As Object, Optional ByRef pBlanksOK As Boolean = False)
        If Len(pDat) = 0 AndAlso Not pBlanksOK Then Exit Sub

        On Error Resume Next
        ' The length limit is read from the FullyQualifiedName member rather than from pObj. Any
        ' failure sets -3, and the Val(mxl) > 0 test then skips truncation.
        Dim mxl As Object = pObj.FullyQualifiedName.GetMaxLength
        Ern = Err.Number
        Erd = Err.Description
        If Ern <> 0 Then
            mxl = -3
        End If

        On Error GoTo 0

        If Len(pDat) > Val(mxl) And Val(mxl) > 0 Then
            pDat = Microsoft.VisualBasic.Left(pDat, mxl)
        End If
        ' The possibly shortened value is written with error trapping off, so a rejection raises
        ' to the caller.
        pObj.FullyQualifiedName = pDat
    End Sub
    '**************************************************************************
    '**************************************************************************
    Public Shared Function CheckCustomerBounds1(Optional ByRef pNew As Boolean = False, _
                                              Optional ByRef pInitVal As Integer = 500, _
                                              Optional ByVal pIncrVal As Integer = 100, _
                                              Optional ByVal pVal As Integer = -33, _
                                              Optional ByVal pForceReDim As Boolean = False, _
                                              Optional ByRef pOutReason As String = "") As Boolean

        ' Keeps every Customer*AR array at the same upper bound, so one index addresses one
        ' customer across them all. A pVal above -1 replaces CustomerNdx as the index to check.
        On Error GoTo PROC_ERR
        Dim ndx As Integer = CustomerNdx
        Dim cust As Integer = CustomerNdx
        If pVal > -1 Then ndx = pVal : cust = pVal
        Dim newsize As Integer
        ' A new list, or a first call while CustomerFNAR is still Nothing, resets CustomerNdx to 0
        ' and uses pInitVal as the upper bound. The default 500 therefore gives 501 slots, and the
        ' custom-field arrays get 31 rows per customer.
        If pNew OrElse CustomerFNAR Is Nothing Then
            CustomerNdx = 0
            newsize = pInitVal
            ReDim CustomerTypeAR(newsize)
            ReDim CustomerNameAR(newsize)
            ReDim CustomerFNAR(newsize)
            ReDim CustomerIDAR(newsize)
            ReDim CustomerSyncTokenAR(newsize)
            ReDim CustomerCustomFldValuesAR(30, newsize)
            ReDim CustomerCustomFldNamesAR(30, newsize)
            ReDim CustomerAccntNoAR(newsize)
            ReDim CustomerExtLinkAR(newsize)
            ReDim CustomerEmailAR(newsize)
            ReDim CustomerUserNameAR(newsize)
            ReDim CustomerColPtrRel1AR(newsize)
            ReDim CustomerConfirmedAR(newsize)
            ReDim CustomerTaxNameAR(newsize)
            ReDim CustomerTaxCodeAR(newsize)
            ReDim CustomerDateTimeCreatedStrAR(newsize)
            ReDim CustomerDateTimeModStrAR(newsize)
            ReDim CustomerTermsAR(newsize)
        Else
            newsize = cust + pIncrVal
            ' Growth happens once the index reaches CustomerFNAR's upper bound. With cust = 500
            ' and the default pIncrVal of 100, every array becomes 0..600 with its contents kept.
            ' pForceReDim sets the bound to cust itself, which can shrink the arrays.
            If cust >= UBound(CustomerFNAR) Or pForceReDim Then
                If pForceReDim Or (cust > newsize) Then newsize = cust
                ReDim Preserve CustomerTypeAR(newsize)
                ReDim Preserve CustomerNameAR(newsize)
                ReDim Preserve CustomerFNAR(newsize)
                ReDim Preserve CustomerIDAR(newsize)
                ReDim Preserve CustomerSyncTokenAR(newsize)
                ' ReDim Preserve may change only the last dimension, so the 30 rows stay fixed and
                ' only the customer dimension grows.
                ReDim Preserve CustomerCustomFldValuesAR(30, newsize)
                ReDim Preserve CustomerCustomFldNamesAR(30, newsize)
                ReDim Preserve CustomerAccntNoAR(newsize)
                ReDim Preserve CustomerExtLinkAR(newsize)
                ReDim Preserve CustomerEmailAR(newsize)
                ReDim Preserve CustomerUserNameAR(newsize)
                ReDim Preserve CustomerColPtrRel1AR(newsize)
                ReDim Preserve CustomerConfirmedAR(newsize)
                ReDim Preserve CustomerTaxNameAR(newsize)
                ReDim Preserve CustomerTaxCodeAR(newsize)
                ReDim Preserve CustomerDateTimeCreatedStrAR(newsize)
                ReDim Preserve CustomerDateTimeModStrAR(newsize)
                ReDim Preserve CustomerTermsAR(newsize)
            End If
        End If
        Return (True)

PROC_ERR:
        Ern = Err.Number
        Erd = Err.Description
        msg = "Check Customer Bounds Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        pOutReason = msg
        DoErrorsNoReturn(msg, "CRITICAL" & vbTab & vbTab & vbTab & msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        ' False tells the caller the arrays may not have been resized.
        Return (False)
    End Function
End Class
