' Queries QuickBooks Online for items and copies the results into caller-supplied outputs: a
' Collection of Item objects and an array of names. ItemInventoryQuerySub opens the connection
' with QBOpen. When a list-id array is given, it builds an Id IN (...) query text, then calls
' QBAPIV3Cl.QBAPIItemQuerySub once and copies each Item into pCol and its Name into pAR. The last
' Item copied also stays in QBAPIV3Cl.ItemInventoryRet. Status checks read the shared
' ResponseMsgSetI. Failures pass through ExitWithError or vbErrorHandler, which log message XML
' and set pOutReason, while the assembly and transaction query functions return False without
' querying.
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.LinqExtender
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.DataService
Imports System.Collections.ObjectModel
Imports System.Xml
Partial Public Class QBCommonCL

#Region "Item"
#End Region

#Region "Futures"
#End Region
    ''' <summary>
    ''' Returns True once the query yields a list, even an empty one. pAR is sized to Count + 1, so
    ''' three items fill pAR(0) to pAR(2) and leave pAR(3) Nothing.
    ''' </summary>
    Public Function ItemInventoryQuerySub(Optional ByRef pName As String = "", Optional ByRef pActive As ENActiveStatus = ENActiveStatus.asAll, Optional ByRef pFromModDate As String = "", Optional ByRef pFromModTime As String = "", Optional ByRef pToModDate As String = "", Optional ByRef pToModTime As String = "", Optional ByRef pFromCreatedDate As String = "", Optional ByRef pToCreatedDate As String = "", Optional ByRef pItemType As String = "", Optional ByRef pListIDAR As Object = "", Optional ByRef pListID As String = "", Optional ByRef pReportErr As Boolean = False, Optional ByRef pUseIteration As Boolean = True, Optional ByRef pIterationMax As Short = 100, Optional ByRef pCol As Collection = Nothing, Optional ByRef pAR As Object = Nothing, Optional ByRef pOutObjRet As Object = Nothing, Optional ByRef pDoCol As Boolean = True, Optional ByRef pMatchCriteria As ENMatchCriterion = ENMatchCriterion.mcNone, Optional ByRef pOutReason As String = "") As Boolean
        On Error GoTo vbErrorHandler
        Dim i As Integer
        Dim ok1 As Boolean
        Dim DebugMsg As String

        ' pCol is cleared only when pDoCol is True; with pDoCol False the collection is never
        ' touched and may be Nothing.
        If pDoCol Then CollectionClear(pCol)

        'added 8/8/07 to handle a new array to return Value
        pAR = New Object(0) {}
        pOutReason = ""

        Dim flag1 As Boolean = False
        If pUseIteration AndAlso Not DoingQBOE AndAlso pName = "" AndAlso pListID = "" Then
        End If
        Dim itemIDSearch As Boolean = False

        Dim cnt As Integer = Nothing
        Dim ItemQuery As Intuit.Ipp.Data.Item
        Dim IterationCount As Integer
        Dim Method As String
        Dim ListIDSQL As String = ""

        DebugMsg = "Item Inventory Query  entered " & pName
        FnDebug(DebugMsg, 5, False, True, True, False, False)

        ' If QBOpen fails, control goes straight to getout and the function returns False with
        ' pOutReason empty.
        If Not QBOpen("", True, False, "", False, True, "XML", "") Then GoTo getout

        ItemQuery = New Intuit.Ipp.Data.Item
        ' pName is copied to ItemQuery.Name only when pMatchCriteria is negative; pName also goes
        ' to QBAPIItemQuerySub directly.
        If Len(pName) > 0 AndAlso pMatchCriteria < 0 Then
            ItemQuery.Name = pName
        ElseIf Len(pName) > 0 AndAlso pMatchCriteria <= -1 Then
        End If

        ' Each Id is wrapped in single quotes with embedded quotes escaped as \', and the Ids are
        ' joined by commas; Mid(..., 2) drops the leading comma. For example {"12", "O'1"} gives
        ' SELECT * FROM Item WHERE Id IN ('12','O\'1'), and ItemQuery.Id ends up holding only the
        ' last element.
        If IsArray(pListIDAR) Then
            itemIDSearch = True
            For i = 0 To UBound(pListIDAR)
                ItemQuery.Id = pListIDAR(i)
                ListIDSQL = ListIDSQL & ",'" & Replace(pListIDAR(i), "'", "\'") & "'"
            Next i
            ListIDSQL = "SELECT * FROM Item WHERE Id IN (" & Mid(ListIDSQL, 2) & ") "
        Else
            ' Without an array, pListID goes to QBAddVal and ListIDSQL stays empty, so the query
            ' call gets an empty SQL string.
            QBAddVal(ItemQuery.Id, pListID, False, "")
        End If
        Method = ""

        IterationCount = 1
        ' The body runs once, because flag1 is never set and the Exit Do at the end always runs.
        Do While IterationCount <> 0
            ResponseMsgSetI = Nothing

            Dim item1 As List(Of Intuit.Ipp.Data.Item) = QBAPIV3Cl.QBAPIItemQuerySub(pName,
                                                     pListID, ListIDSQL,
                                                    False, Intuit.Ipp.Data.ItemTypeEnum.NonInventory,
                                                     Nothing,
                                                    True, True, False, QBAPIV3Cl.ENMatchCriterion.mcNone,
                                                    "", "", False, "", False, Nothing, 0,
                                                    -33, CType(-3, Intuit.Ipp.Data.ItemTypeEnum), Nothing, Nothing, False, "", "", pOutReason)
            ' Status fields are read only if ResponseMsgSetI was set during the query call; only
            ' the first response in ResponseList is examined.
            If ResponseMsgSetI IsNot Nothing Then
            Response = ResponseMsgSetI.ResponseList(0)
            StatusCode = Response.StatusCode
            StatusMessage = Response.StatusMessage
            StatusSeverity = Response.StatusSeverity
            Msg = Response.Type.ToString & " Status: Code = " & StatusCode & ", Message = " & StatusMessage & ", Severity = " & StatusSeverity & vbNewLine

            ' A Nothing list is recovered from the response Detail, cast to List(Of Item).
            If item1 Is Nothing Then item1 = CType(CType(Response, Object).Detail(), List(Of Intuit.Ipp.Data.Item))
            ResponseType = Response.Type
            ' Status 1 or 500 returns the function's current value, which is still False here.
            If StatusCode = 1 Or StatusCode = 500 Then Return ItemInventoryQuerySub

            ' With DoingQBOE, any positive status other than 530 ends the call: 1030 returns False
            ' directly, and other codes go to ExitWithError for logging.
            If StatusCode <> 530 And DoingQBOE And StatusCode > 0 Then
                If DoingQBOE And StatusCode = 1030 Then
                    Return ItemInventoryQuerySub
                Else
                    GoTo ExitWithError
                End If
            End If
            End If

            If item1 Is Nothing Then GoTo ExitWithError
            ok1 = True
            cnt = item1.Count
            ReDim pAR(cnt)

            For i = 0 To item1.Count - 1
                QBAPIV3Cl.ItemInventoryRet = item1(i)

                ' pDoCol controls only the collection; names are copied into pAR in every case.
                If pDoCol Then pCol.Add(QBAPIV3Cl.ItemInventoryRet)
                pAR(i) = QBAPIV3Cl.ItemInventoryRet.Name
                pOutObjRet = Nothing
                Msg = ""
                Item = ""
            Next i

            If flag1 Then Continue Do
            Exit Do
        Loop

getout:
        DebugMsg = "Item Inventory Query Sub Exit " & ok1 & " " & pOutReason

        FnDebug(DebugMsg, 5, False, True, True, False, False)
        Return ok1

' pOutReason is set here only when a name was searched and pReportErr is True; otherwise the
' caller gets False with no reason.
ExitWithError:
        If MyTesting Then Diagnostics.Debugger.Break()

        FnDebug(RequestMsgSetI.ToXMLString, 5, False, True, True, False, False)

        FnDebug(ResponseMsgSetI.ToXMLString, 5, False, True, True, False, False)

        If (Len(pName) > 0 And pReportErr) Then
            Msg = "Item " & pName & " could not be retried from QuickBooks" & vbCrLf & "Error = " & StatusCode & " " & StatusMessage
            FnDebug(Msg, 5, False, True, True, False, False)
            pOutReason = Msg
        End If
        ok1 = False
        GoTo getout

vbErrorHandler:
        Ern = Err.Number
        Erd = Err.Description

        ' Ern is shown in both decimal and hex.
        Msg = "Item Inventory Query Err  " & Ern & " hex(" & Hex(Ern) & ") " & Erd

        ' Under MyTesting, errors other than -2147220477 break into the debugger and retry, except
        ' qbErrNotInVer, which resumes at the next statement.
        If MyTesting And Ern <> -2147220477 Then
            If Ern = qbErrNotInVer Then
                Resume Next
            End If
            Diagnostics.Debugger.Break()
            Resume
        End If
        If Ern = qbErrNotInVer Then
            Resume Next
        End If

        ' Error -2147220477 also logs the request XML, and the response XML when ResponseMsgSetI
        ' is set.
        If Ern = -2147220477 Then
            DebugMsg = "Item Inventory Query Problem Comm with QuickBooks " & vbCrLf & Msg
            FnDebug(DebugMsg, 5, False, True, True, False, False)
            FnDebug(RequestMsgSetI.ToXMLString, 5, False, True, True, False, False)

            If ResponseMsgSetI Is Nothing Then
                DebugMsg = "ResponseMsgSetI is nothing"
                FnDebug(DebugMsg, 5, False, True, True, False, False)
            Else
                FnDebug(ResponseMsgSetI.ToXMLString, 5, False, True, True, False, False)
            End If

        End If
        If Ern = qbErrOENoConn Then
        End If

        ' Every error not resumed is returned in pOutReason and shown in a dialog; the function
        ' then returns its current value.
        FnDebug(Msg, 5, False, True, True, False, False)
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "INFO" & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Return ItemInventoryQuerySub
    End Function
    ''' <summary>
    ''' Sets no output and always returns False.
    ''' </summary>
    Public Function ItemInventoryAssemblyQuerySub(Optional ByRef pName As String = "", Optional ByRef pActive As ENActiveStatus = ENActiveStatus.asAll, Optional ByRef pFromModDate As String = "", Optional ByRef pFromModTime As String = "", Optional ByRef pToModDate As String = "", Optional ByRef pToModTime As String = "", Optional ByRef pFromCreatedDate As String = "", Optional ByRef pToCreatedDate As String = "", Optional ByRef pItemType As String = "", Optional ByRef pListIDAR() As String = Nothing, Optional ByRef pListID As String = "", Optional ByRef pReportErr As Boolean = False, Optional ByRef pUseIteration As Boolean = True, Optional ByRef pIterationMax As Short = 100, Optional ByRef pCol As Collection = Nothing, Optional ByRef pAR() As String = Nothing, Optional ByRef pOutObjRet As Object = Nothing, Optional ByRef pDoCol As Boolean = True, Optional ByRef pMatchCriteria As ENMatchCriterion = CType(-1, ENMatchCriterion), Optional ByRef pOutReason As String = "") As Boolean
        Dim ok1 As Boolean

        ok1 = False
        Return ok1
    End Function
    ''' <summary>
    ''' Sets no output and always returns False.
    ''' </summary>
    Public Function TransactionQuerySub(Optional ByRef pName As String = "", Optional ByRef pRefNo As String = "", Optional ByRef pGetLines As Boolean = True, Optional ByRef pShipMeth As String = "", Optional ByRef pTxnID As String = "", Optional ByRef pGetLinked As Boolean = True, Optional ByRef pFromTxnTxnDate As String = "", Optional ByRef pToTxnDate As String = "", Optional ByRef pFromTxnModDate As String = "", Optional ByRef pFromTxnModTime As String = "", Optional ByRef pToModDate As String = "", Optional ByRef pToModTime As String = "", Optional ByRef pFromTxnRefNo As String = "", Optional ByRef pToRefNo As String = "", Optional ByRef pAccnt As String = "", Optional ByRef pPaidStatus As String = "", Optional ByRef pTypesAR As Object = Nothing, Optional ByRef pTrnsCol As Collection = Nothing, Optional ByRef pLinesCol As Object = Nothing, Optional ByRef pLinkedCol As Object = Nothing, Optional ByRef pDoCol As Boolean = False, Optional ByRef pListID As String = "", Optional ByRef pOutReason As String = "") As Boolean
        Dim ok1 As Boolean = False
        Return ok1
    End Function

End Class
