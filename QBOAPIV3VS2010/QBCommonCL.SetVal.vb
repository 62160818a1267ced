' Writes values into late-bound QuickBooks data objects while guarding against over-long text and
' bad input. QBSetVal skips Nothing, and also skips empty values unless blanks are allowed. It
' truncates text to the target's GetMaxLength when that call works and can format amounts or
' prices. It then stores the value either through SetAsString or by direct assignment. Its
' failures are reported through DoErrorsNoReturn, and a Cancel reply sets the shared bStop flag.
' QBAddVal, QBSetValFN and QBSetValRV are smaller variants for a trimmed assignment, a
' FullyQualifiedName member and a value member. Member calls on pObj resolve at run time under
' Option Strict Off.
Option Strict Off
Option Explicit On

Imports Intuit.Ipp.LinqExtender
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.Exception

Imports System
Imports System.Web
Imports DevDefined.OAuth
Imports DevDefined.OAuth.Consumer
Imports DevDefined.OAuth.Framework
Imports System.Web.SessionState


Partial Public Class QBCommonCL
    ' amount format String
    Public Function QBSetVal(ByRef pObj As Object, ByVal pDat As Object, Optional ByVal pBlanksOK As Boolean = False, Optional ByVal pAsString As Boolean = False, Optional ByVal pFormatAmt As Boolean = False, Optional ByVal pCheckLen As Boolean = True, Optional ByVal pFormatPrice As Boolean = False, Optional ByRef pOutReason As String = "") As Boolean
        Dim lData As String = ""
        Dim lOKPass As Boolean
        Dim idx As Integer
        Dim lDataType As String
        Dim lVarType As Microsoft.VisualBasic.VariantType
        Dim lType As String = ""
        lData = ""
        ' pDat is copied into lData with errors ignored, so a value that cannot convert to text
        ' leaves lData empty instead of stopping. This gives the L3 message some data text to
        ' show.
        On Error Resume Next
        lData = pDat

        ' The VarType name and code are kept only for the L1 error message.
        lDataType = VarType(pDat).ToString
        lVarType = VarType(pDat)
        On Error GoTo L3

        ' Nothing counts as success and leaves pObj untouched.
        If IsNothing(pDat) Then lOKPass = True : GoTo ExitRoutine
        ' An empty value also returns True without writing, unless pBlanksOK is set. In that case
        ' the empty value goes on and is assigned, which can overwrite an existing field with a
        ' blank.
        If Len(pDat) = 0 And pBlanksOK = False Then lOKPass = True : GoTo L0
        lData = pDat
        ' first investigate length
        idx = 0
        ' GetMaxLength is called late bound on pObj. If pObj has no such member or the call fails,
        ' idx becomes -3 and no truncation happens. With pCheckLen False, idx stays 0 and the
        ' value is written at full length. On Error Resume Next stays active through the
        ' truncation and formatting until the handler switches to L1, so errors there are skipped
        ' silently.
        If pCheckLen Then
            On Error Resume Next
            If idx <= 0 Then
                idx = pObj.GetMaxLength()
                Ern = Err.Number : Erd = Err.Description
                If Ern <> 0 Then idx = -3
            End If
        End If
        If idx > 0 Then
            ' Example: with a limit of 31, a 40-character value logs a truncation message and
            ' keeps its first 31 characters. pDat is ByVal, so only the local copy is shortened.
            If Len(pDat) > idx Then
                Msg = "Length Exceeded Maximum - truncating " & pDat
                fnDebug(Msg, 5, False, True, True, False, False)
                pDat = Left(pDat, idx)
            End If
        End If

        Dim lcData As String = pDat

        ' pFormatAmt wins when both flags are set. Val reads only the leading number, so "12abc"
        ' formats as 12 and "abc" as 0. With the price pattern, "12.5" becomes "12.50" and
        ' "1.2345678" becomes "1.23457": at least two decimals, at most five.
        If pFormatAmt Then
            lcData = Format(Val(pDat), CurrencyPurchaseFormat)
        ElseIf pFormatPrice Then
            lcData = Format(Val(pDat), "0.00###")
        End If
        On Error GoTo L1
        ' SetAsString receives the formatted or truncated text. Otherwise pObj itself, passed
        ' ByRef, is replaced. It gets the formatted string when a format flag is set, or the raw
        ' pDat in its original type when not.
        If pAsString = True Then
            pObj.SetAsString(lcData)
        Else
            pObj = IIf(pFormatAmt OrElse pFormatPrice, lcData, pDat)
        End If
    
        idx = idx
        ' lOKPass becomes True only here and on the early Nothing and empty exits. Both error
        ' handlers therefore return False when they resume at L0.
        lOKPass = True
L0:
ExitRoutine:
        QBSetVal = lOKPass
        Exit Function

' L1 handles failures of the final write. The message includes the data, the AccntAp and
' InCntWorkingOn fields and the captured type. A Cancel reply to the dialog sets the shared bStop
' flag.
L1:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Error - data (" & pDat & ") is not acceptable to " & AccntAp & ", rec=" & InCntWorkingOn & vbCrLf & Ern & " " & Erd
        Msg &= " type=" & lType & " vartype=" & lDataType & " " & lVarType
        fnDebug(Msg, 5, False, True, True, False, False)
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & Msg, "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
        If RetB = MsgBoxResult.Cancel Then bStop = True
        ' In test mode, the debugger stops and Resume retries the write instead of returning.
        If MyTesting Then
            Stop
            QBSetVal = False
            Resume
        End If

       Resume L0
' L3 handles errors raised before the write, such as the second text conversion. It reports the
' same way as L1, but its message includes lData and the amount-format flag.
L3:
        Ern = Err.Number : Erd = Err.Description
        Msg = "QuickBooks Set Val err=" & Ern & " " & Erd & " data=" & lData & " amt format=" & pFormatAmt & " type=" & lType
        If MyTesting Then
            Stop
            QBSetVal = False
            Resume
        End If
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & Msg, "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
        If RetB = MsgBoxResult.Cancel Then bStop = True
        Resume L0

    End Function
    ''' <summary>
    ''' pDat is ByRef, so the Trim also changes the caller's variable. A value that trims to empty
    ''' returns without assigning anything and without reporting. An assignment error sets
    ''' pOutReason and is shown through DoErrorsNoReturn, after which the Sub ends.
    ''' </summary>
    Public Sub QBAddVal(ByRef pObj As Object, ByRef pDat As Object, Optional ByRef pAsString As Boolean = False, Optional ByRef pOutReason As String = "")
        pDat = Trim(pDat)
        If pDat = "" Then Exit Sub
        On Error GoTo L0
        pObj = pDat
        Exit Sub
L0:
        Ern = Err.Number : Erd = Err.Description
        Msg = "QuickBooks Add Val Err=" & Ern & " " & Erd
        ' For this one error number, the offending text is put ahead of the standard message.
        If Ern = -2147220734 Then
            Msg = "Invalid Trans string " & pDat & vbCrLf & Msg
        End If
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)

    End Sub

    ''===================================================================================================
    Public Sub QBSetValFN(ByRef pObj As Object, ByRef pDat As Object, Optional ByRef pBlanksOK As Boolean = False)
        ' lc is an Object so it can hold either the returned maximum length or the fallback -3.
        Dim lc As Object

        ' Empty input is skipped unless pBlanksOK is set.
        If Len(pDat) = 0 And pBlanksOK = False Then Exit Sub
        On Error Resume Next
        ' The length limit is read through the FullyQualifiedName member. Any failure gives -3,
        ' which fails the positive check below, so the value is then written untruncated.
        lc = pObj.FullyQualifiedName.GetMaxLength()
        Ern = Err.Number : Erd = Err.Description
        If Ern <> 0 Then lc = -3
        On Error GoTo 0
        ' Example: with a limit of 41, a 50-character value keeps 41 characters. pDat is ByRef, so
        ' the caller's variable is shortened too.
        If Len(pDat) > Val(lc) And Val(lc) > 0 Then
            pDat = Left(pDat, lc)
        End If
        ' With the default handler restored, an assignment failure here raises to the caller.
        pObj.FullyQualifiedName = pDat
    End Sub
    ''' <summary>
    ''' Follows the same steps as QBSetValFN, but the limit comes from GetMaxLength on pObj itself
    ''' and the text is stored in its value member. pDat is a ByRef String, so any truncation shows
    ''' in the caller's variable.
    ''' </summary>
    Public Sub QBSetValRV(ByRef pObj As Object, ByRef pDat As String, Optional ByRef pBlanksOK As Boolean = False)
        Dim lc As Object

        If Len(pDat) = 0 And pBlanksOK = False Then Exit Sub
        On Error Resume Next
        lc = pObj.GetMaxLength()
        Ern = Err.Number : Erd = Err.Description
        If Ern <> 0 Then lc = -3
        On Error GoTo 0
        If Len(pDat) > Val(lc) And Val(lc) > 0 Then
            pDat = Left(pDat, lc)
        End If
        pObj.value = pDat
    End Sub
End Class
