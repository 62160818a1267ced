' Class, customer-type, vendor-type and payment-term list helpers for the QuickBooks Online layer.
' The routines that do work first set up the connection with QBOpen and then hand the request to
' QBAPIV3Cl. Results come back through ByRef parameters: list ID, SyncToken used as the edit
' sequence, returned objects and a reason string. TermsQuerySub also copies its first match into
' the class-level ListID and EditSequence fields. Errors go to On Error handlers that keep the
' number and text in Ern, Erd and Msg, stop in the debugger and retry when MyTesting is set, and
' otherwise log or show a dialog and set pOutReason.
Option Strict Off
Option Explicit On

Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.LinqExtender
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Security



Partial Public Class QBCommonCL






    Public Function TxnDisplayModSub(ByRef pTxnID As Object, ByRef pType As Object, Optional ByRef pReqMsgSet As Object = "", Optional ByRef pResMsgSet As Object = "", Optional ByRef pOutReason As String = "") As Boolean

    End Function

    Public Sub TxnDisplayAddSub(ByRef pType As String, Optional ByRef pReqMsgSet As Object = "", Optional ByRef pResMsgSet As Object = "")

    End Sub

    ''' <summary>
    ''' Returns True on the normal path, and pOutReason is written only inside the error handler.
    ''' </summary>
    Public Function ListDisplayModSub(ByRef pListID As Object, ByRef pType As Object, Optional ByRef pReqMsgSet As Object = "", Optional ByRef pResMsgSet As Object = "", Optional ByRef pOutReason As String = "") As Boolean
On Error GoTo LclErr

    ListDisplayModSub = True

LclExit:
    Exit Function

LclErr:
    Ern = Err.Number
    Erd = Err.Description
    Msg = "List Display Mod sub err=" & Ern & " " & Erd

    On Error GoTo 0

    ' With MyTesting set, this stops in the debugger and Resume re-runs the statement that failed.
    If MyTesting = True Then System.Diagnostics.Debugger.Break() : Resume

    fnDebug("List Display Mod sub err=" & Ern & " " & Erd, 5, False, True, True, False, False)

    If MyTesting = True Then System.Diagnostics.Debugger.Break() : Resume

    pOutReason = Msg
    ' The error is shown as a WARNING with continue or terminate choices, and the function then
    ' returns the value already assigned to ListDisplayModSub.
    DoErrorsNoReturn(Msg, "WARNING" & vbTab & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
    Exit Function

End Function

    Public Function GetCCInfo(ByRef pOutMM As String, ByRef pOutYY As String, ByRef pOutYYYY As String, Optional ByRef pOutMMYY As String = "", Optional ByRef pOutError As String = "", Optional ByRef pOutReason As String = "") As Boolean

    End Function


    Public Function QBClearAll() As Boolean
        QBClearAll = True
    End Function

    Public Function CustomerTypeAddSub(ByVal pName As String, Optional ByVal pReportErr As Boolean = True, Optional pParentName As String = "", Optional ByRef pOutReason As String = "") As Boolean
1:      Dim ar, CustomerTypeName As String
        Dim CustomerTypeFullName As String

3:      Dim sName As String
        Dim fnd, c, i, ii As Integer
5:      Dim cError, cStatus, cSeverity, RetB As Integer

7:      Dim CustomerType As String, sParent As String
        Dim sListId, sEditSequence, sParentListId As String
        sListId = "" : sEditSequence = "" : sParentListId = ""

    End Function

    Public Function CustomerTypeQuerySub(Optional ByVal pName As String = "", Optional ByVal pListID As String = "", Optional ByVal pActive As ENActiveStatus = ENActiveStatus.asAll, Optional ByRef pColl As Collection = Nothing, Optional ByRef pOutReason As String = "") As Boolean

    End Function


    Public Function ClassAddSub(ByVal pName As String, Optional ByVal pParent As String = "", Optional ByVal pActive As String = "", Optional ByRef pCol As Collection = Nothing, Optional ByRef pOutAR() As String = Nothing, Optional ByRef pOutRetObj As Intuit.Ipp.Data.Class = Nothing, Optional ByRef pOutListID As String = Nothing, Optional ByRef pOutEditSequence As String = Nothing, Optional ByRef pOutListOf As List(Of Intuit.Ipp.Data.Class) = Nothing, Optional ByRef pFNAR() As String = Nothing, Optional ByRef pNameAR() As String = Nothing, Optional ByRef pOutReason As String = "") As Boolean
        ' Static, so the count survives across calls. Each exit through TheExit lowers it by one,
        ' and an error sets it to -991 first, so after a failed call it reads -992.
        Static sCount As Short
        Dim ii, i, Y, Z, bb, cCnt As Integer
        Dim sName As String
        Dim ar() As String
        Dim pErrorMsg As String
        Dim sFullName As String = "", ClassfullName As String, pClassFullName As String
        Dim lListID As String, lParent As String
        Dim lEditSequence As String, lName As String
        ClassfullName = "": pClassFullName = ""
        lListID = "" : lEditSequence = "" : lName = "" : lParent = ""

        On Error GoTo LclErr
        ' The connection is set up before the API call, so a failure here jumps to LclErr and
        ' QBAPIClassAddSub is never called.
        QBOpen("", True, False, "", False, True, "XML", "")
        ' Cleared first so a caller never reads a returned object or list ID left over from an
        ' earlier call when this add fails.
        pOutRetObj = Nothing : pOutListID = ""
        ' Only pName and pParent go to the API. QBAPIClassAddSub fills the list ID, edit sequence,
        ' returned Class object and reason through ByRef.
        ClassAddSub = QBAPIV3Cl.QBAPIClassAddSub(pName, pParent, pOutListID, pOutEditSequence, pOutRetObj, pOutReason)

        GoTo TheExit

LclErr:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Class Add Sub err=" & Ern & " " & Erd & vbCrLf & WhereAt
        If MyTesting = True Then System.Diagnostics.Debugger.Break() : Resume
        ' qbErrNotInVer is treated as non-fatal, and execution continues with the statement after
        ' the one that failed.
        If Err.Number = qbErrNotInVer Then Resume Next
        pOutReason = Msg
        pOutReason = Msg
        DoErrorsNoReturnStd(Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
        ' A Cancel answer, read from RetB after the dialog, leaves a status message for the main
        ' form's label.
        If RetB = MsgBoxResult.Cancel Then formMainlblMsgText = "Operation Canceled (CAS1231)"
        sCount = -991
        Resume TheExit
TheExit:
        sCount -= 1
        Exit Function

    End Function

    Public Function VendorTypeAddSub(ByVal pName As String, Optional ByVal pReportErr As Boolean = True, Optional ByRef pOutReason As String = "") As Boolean
    End Function

    Public Function VendorTypeQuerySub(Optional ByVal pName As String = "", Optional ByVal pListID As String = "", Optional ByRef pActive As ENActiveStatus = ENActiveStatus.asAll, Optional ByRef pColl As Collection = Nothing, Optional ByRef pOutReason As String = "") As Boolean

    End Function

    ''' <summary>
    ''' Trims the class name in place because pClass is ByRef, so the caller gets the trimmed text
    ''' back. Returns False for a name that is empty after trimming, such as "   ", and True
    ''' otherwise, without looking the class up.
    ''' </summary>
    Public Function CheckClass(ByRef pClass As String, Optional ByRef pOutReason As String = "") As Boolean
1:      pClass = Trim(pClass)
2:      If pClass = "" Then CheckClass = False : Exit Function

4:      CheckClass = True

    End Function
    Public Function TermsQuerySub(ByRef pCol As Collection, Optional ByVal pName As String = "", Optional ByVal pListID As String = "", Optional ByVal pActive As String = "", Optional ByRef pOutListOf As List(Of Intuit.Ipp.Data.Term) = Nothing, Optional ByRef pOutListId As String = "", Optional ByRef pOutEditSequence As String = "", Optional ByRef pOutReason As String = "") As Boolean
        pOutReason = ""
        Dim Term As Intuit.Ipp.Data.Term
        fnDebug("Ship Method Query Sub Entered " & pName & ", " & pListID, 5, False, True, True, False, False)
        QBOpen("", True, False, "", False, True, "XML", "")
        TermsQuery = New Intuit.Ipp.Data.Term
        ' With no name and no Id, pCol is emptied first, so a full-list query replaces its
        ' contents, while a filtered query appends to what pCol already holds.
        If pListID = "" AndAlso pName = "" Then
            CollectionClear(pCol)
            If Len(pName) > 0 Then QBAddVal(TermsQuery.Name, pName, False, "")
        Else
            QBAddVal(TermsQuery.Id, pListID, False, "")
        End If
        pOutListOf = QBAPIV3Cl.QBAPITermQuerySub(pName, pListID, Nothing, pOutReason)
        If pOutListOf IsNot Nothing AndAlso pOutListOf.Count > 0 Then
            For Each Term In pOutListOf
                pCol.Add(Term)
            Next
        End If
        ' True only when the API returned at least one term and pCol ended up non-empty.
        TermsQuerySub = CBool(pOutListOf IsNot Nothing AndAlso pOutListOf.Count > 0 AndAlso Not pCol Is Nothing AndAlso pCol.Count > 0)
        If TermsQuerySub = True Then
            ' For a name or Id lookup, the first match is taken as the answer. For example, a term
            ' with Id "3" and SyncToken "0" gives pOutListId "3" and pOutEditSequence "0", and the
            ' same values go into the class fields ListID and EditSequence.
            If pName <> "" OrElse pListID <> "" Then
                ListID = pOutListOf(0).Id
                pOutListId = pOutListOf(0).Id
                EditSequence = pOutListOf(0).SyncToken
                pOutEditSequence = pOutListOf(0).SyncToken
            End If
        End If

    End Function
End Class
