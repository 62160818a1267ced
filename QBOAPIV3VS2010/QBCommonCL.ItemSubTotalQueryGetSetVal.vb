' Queries QuickBooks items into the caller's collection and name array, and supplies small helpers
' that read a value from an SDK object or write one into it with error reporting.
' ItemSubTotalQuerySub opens the connection with QBOpen and builds an optional SQL-style filter
' string. It then asks QBAPIV3Cl.QBAPIItemQuerySub for the items and copies each into pCol and its
' Name into pAR, passing every item through the shared QBAPIV3Cl.ItemSubTotalRet. The QBGetVal
' helpers read properties late-bound under On Error Resume Next, so a Nothing object or a missing
' property gives an empty string instead of an error. The QBSetVal helpers write rates or text
' into objects and report any failure into pOutReason and through DoErrorsNoReturn.
Imports QBOAPIV3VS2010.QBAPIV3Cl
Imports QBOAPIV3VS2010.CommonStubNew
Imports System.Xml
Imports System.Web
Imports DevDefined.OAuth.Consumer
Imports DevDefined.OAuth.Framework
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.LinqExtender
Partial Public Class QBCommonCL

    ''' <summary>
    ''' Returns True when the item query hands back a list, with pCol and pAR holding the items and
    ''' their names; pOutObjRet is always left Nothing. Status codes and messages are kept in shared
    ''' members such as StatusCode, StatusMessage and Msg for the no-data report.
    ''' </summary>
    Public Function ItemSubTotalQuerySub( _
                                Optional ByVal pName As String = "", _
                                Optional ByVal pActive As ENActiveStatus = ENActiveStatus.asAll, _
                                Optional ByVal pFromModDate As String = "", _
                                Optional ByVal pToModDate As String = "", _
                                Optional ByVal pFromCreatedDate As String = "", _
                                Optional ByVal pToCreatedDate As String = "", _
                                Optional ByVal pItemType As String = "", _
                                Optional ByVal pListIDAR As Object = "", _
                                Optional ByVal pListID As String = "", _
                                Optional ByVal pReportErr As Boolean = False, _
                                Optional ByVal pUseIteration As Boolean = True, _
                                Optional ByVal pIterationMax As Short = 100, _
                                Optional ByRef pCol As Collection = Nothing, _
                                Optional ByRef pAR As Object = Nothing, _
                                Optional ByRef pOutObjRet As Intuit.Ipp.Data.Item = Nothing, _
                                Optional ByRef pOutReason As String = "") As Boolean
        'NOTE: MUST have one filter, be it pName, ListID or Iterate
        'pCol, pID, pAR are ALWAYS populated, the rest are "out" parameters
        'ALSO NOTE The quickbooks request name is .Item...for query sub it is .Item 
        'request name in ^                                 ^ response name below.

        On Error GoTo zErrHandler
        Dim mCol As List(Of Intuit.Ipp.Data.Item)
        ' Results are reset before anything else, so on any failure the caller gets an empty
        ' collection and a one-slot pAR instead of stale data.
        Call CollectionClear(pCol)
        pAR = New Object(0) {}
        pOutObjRet = Nothing
        Dim mOut As Boolean
        Dim tcnt As Integer
        pOutReason = ""
        mOut = False

        Call fnDebug("Item Sub Total QuerySub entered " & pName, 5, False, True, True, False, False)

        ' QBOpen must succeed before any query; if it returns False the function goes to zReturn
        ' and returns False with the reason QBOpen wrote into pOutReason.
        If QBOpen("", True, False, "", False, True, "XML", pOutReason) = False Then GoTo zReturn

        Dim mRecCnt As Integer
        Dim mLoopCnt As Integer
        ' mSQL is built clause by clause: mJoin starts as " WHERE " and becomes " AND " after the
        ' first clause, so any subset of filters joins correctly. Example: asActiveOnly plus ids 5
        ' and 7 gives "SELECT * FROM Item  WHERE Active = true  AND Id IN ('5','7') ".
        Dim mSQL As String = "SELECT * FROM Item "
        Dim mJoin As String = " WHERE "
        If pActive <> ENActiveStatus.asAll Then
            mSQL = mSQL & mJoin & "Active = " & If(pActive = ENActiveStatus.asActiveOnly, "true", "false") & " " : mJoin = " AND "
        End If
        ' Date filters go through CDate and are rewritten as yyyy-MM-dd before being compared with
        ' MetaData.LastUpdatedTime or MetaData.CreateTime; text CDate cannot parse raises an error
        ' that lands in zErrHandler.
        If pFromModDate <> "" Then mSQL = mSQL & mJoin & "MetaData.LastUpdatedTime >= '" & Format(CDate(pFromModDate), "yyyy-MM-dd") & "' " : mJoin = " AND "
        If pToModDate <> "" Then mSQL = mSQL & mJoin & "MetaData.LastUpdatedTime <= '" & Format(CDate(pToModDate), "yyyy-MM-dd") & "' " : mJoin = " AND "
        If pFromCreatedDate <> "" Then mSQL = mSQL & mJoin & "MetaData.CreateTime >= '" & Format(CDate(pFromCreatedDate), "yyyy-MM-dd") & "' " : mJoin = " AND "
        If pToCreatedDate <> "" Then mSQL = mSQL & mJoin & "MetaData.CreateTime <= '" & Format(CDate(pToCreatedDate), "yyyy-MM-dd") & "' " : mJoin = " AND "
        ' Each id is wrapped in single quotes, with embedded quotes escaped as \', and prefixed by
        ' a comma; Mid(mIds, 2) then drops the leading comma. Example: ids 5 and 7 build
        ' ",'5','7'", which becomes "'5','7'". The default "" is not an array, so no Id clause is
        ' added.
        If IsArray(pListIDAR) Then
            Dim mIds As String = ""
            For Each mId As String In pListIDAR
                mIds = mIds & ",'" & Replace(mId, "'", "\'") & "'"
            Next
            mSQL = mSQL & mJoin & "Id IN (" & Mid(mIds, 2) & ") " : mJoin = " AND "
        End If
        ' The filter string is dropped when no clause was added, or when a name or ListID is
        ' given; those lookups rely on pName and pListID passed to the callee instead of the SQL
        ' text.
        If mJoin = " WHERE " OrElse pName <> "" OrElse pListID <> "" Then mSQL = ""
        ' This loop makes a single pass; the Exit For at its end leaves after that pass.
        For mRecCnt = 1 To 1
            ' The remaining positional arguments are fixed values whose meaning is defined by
            ' QBAPIItemQuerySub's parameter list, so their order must be kept exactly.
            mCol = QBAPIV3Cl.QBAPIItemQuerySub(pName, _
                                        pListID, _
                                        mSQL, _
                                        False, _
                                        CType(9, Intuit.Ipp.Data.ItemTypeEnum), _
                                        Nothing, _
                                        True, _
                                        True, _
                                        False, _
                                        ENMatchCriterion.mcNotSet, _
                                        "", _
                                        "", _
                                        False, _
                                        "", _
                                        False, _
                                        Nothing, _
                                        0, _
                                        -33, _
                                        CType(-3, Intuit.Ipp.Data.ItemTypeEnum), _
                                        Nothing, _
                                        Nothing, _
                                        False, _
                                        "", _
                                        "", _
                                        pOutReason _
                                        )
            ' When a shared Response object exists, its status is copied into the shared status
            ' fields and Msg, and mCol is replaced by Response.Detail. Status 1 or 500 exits at
            ' once, returning False without the exit log. With DoingQBOE set, 1030 also exits, and
            ' any other positive status except 530 goes to zNoData.
            If Response IsNot Nothing Then
            StatusCode = Response.StatusCode
            StatusMessage = Response.StatusMessage
            StatusSeverity = Response.StatusSeverity
            Msg = Response.Type.ToString & " Status: Code = " & StatusCode & ", Message = " & StatusMessage & ", Severity = " & StatusSeverity & vbCrLf
            mCol = Response.Detail
            ResponseType = Response.Type
            If StatusCode = 1 Or StatusCode = 500 Then
                Exit Function
            ElseIf StatusCode <> 530 And DoingQBOE And StatusCode > 0 Then
                If DoingQBOE = True And StatusCode = 1030 Then
                    Exit Function
                Else
                    GoTo zNoData
                End If
            End If
            End If

            ' A Nothing list counts as no data. Otherwise mOut becomes True, even for an empty
            ' list, and pAR is resized to mCol.Count as its upper bound, giving one spare slot.
            ' Example: 3 items fill pAR(0) to pAR(2) and leave pAR(3) empty.
            If mCol Is Nothing Then
                GoTo zNoData
            Else
                mOut = True
                mLoopCnt = mCol.Count
                ReDim pAR(mLoopCnt)
            End If
            Dim I As Integer
            ' After the loop, ItemSubTotalRet holds the last item; tcnt counts the items for the
            ' exit log, and the shared Msg and Item are cleared on every pass.
            For I = 0 To mCol.Count - 1
                tcnt = tcnt + 1
                QBAPIV3Cl.ItemSubTotalRet = mCol.Item(I)
                pCol.Add(QBAPIV3Cl.ItemSubTotalRet)
                pAR(I) = QBAPIV3Cl.ItemSubTotalRet.Name
                pOutObjRet = Nothing
                Msg = ""
                Item = ""
            Next
            Exit For
        Next
        Call fnDebug("Item Sub Total Query Sub Exit", 5, False, True, True, False, False)
        GoTo zReturn

' zNoData logs the request and response XML. Only when a name was given and pReportErr is True
' does it put a message with the status code and text into pOutReason. The result is False.
zNoData:
        If MyTesting = True Then Stop
        Call fnDebug(RequestMsgSetD.ToXMLString, 5, False, True, True, False, False)
        Call fnDebug(ResponseMsgSetD.ToXMLString, 5, False, True, True, False, False)
        If Len(pName) > 0 And pReportErr Then
            Msg = "Item " & pName & " could not be retried from QuickBooks" & vbCrLf & "Error = " & StatusCode & " " & StatusMessage
            Call fnDebug(Msg, 5, False, True, True, False, False)
            pOutReason = Msg
        End If
        mOut = False

zReturn:
        Call fnDebug("Item Sub Total Query Sub Exit " & mOut & " " & pOutReason & " cnt=" & tcnt, 5, False, True, True, False, False)
        Return mOut

' qbErrNotInVer errors resume at the next line in both testing and normal runs. Error &H80040403
' also logs the request XML and the response XML, checking first that the response is not Nothing.
' Every error that is not skipped is shown with DoErrorsNoReturn, and control resumes at zReturn
' to return mOut.
zErrHandler: 'for me to see internal errors
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Item Query Sub Sub Total Err  " & Ern & " hex(" & Hex(Ern) & ") " & Erd
        If MyTesting = True And Ern <> &H80040403 Then
            If Ern = qbErrNotInVer Then Resume Next ' item not support ver QB3.0
            Stop
            Resume
        End If
        If Ern = qbErrNotInVer Then Resume Next ' item not support ver QB3.0
        If Ern = &H80040403 Then
            Call fnDebug("Item Query Problem Comm with QuickBooks " & vbCrLf & Msg, 5, False, True, True, False, False)
            Call fnDebug(RequestMsgSetD.ToXMLString, 5, False, True, True, False, False)
            If ResponseMsgSetD Is Nothing Then
                Call fnDebug("ResponseMsgSetD is nothing", 5, False, True, True, False, False)
            Else
                Call fnDebug(ResponseMsgSetD.ToXMLString, 5, False, True, True, False, False)
            End If
        End If

        pOutReason = Msg

        pOutReason = Msg
        Call DoErrorsNoReturn(Msg, "INFO" & Msg, _
            "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)

        Resume zReturn

    End Function

    ''' <summary>
    ''' Reads pObj.Id through QBGetVal into pDat. Because the whole Call is skipped under Resume
    ''' Next when reading Id raises, a Nothing object or one without Id leaves pDat as "".
    ''' </summary>
    Public Sub QBGetValID(ByVal pObj As Object, ByRef pDat As Object)
        pDat = ""
        On Error Resume Next
        If pObj IsNot Nothing Then
            Call QBGetVal(pObj.Id, pDat)
        End If
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Copies pObj.FullyQualifiedName through QBGetVal, upper-cased when pUCase is True. A Nothing
    ''' object, a Nothing name or a missing property leaves pDat as "".
    ''' </summary>
    Public Sub QBGetValFN(ByVal pObj As Object, ByRef pDat As String, Optional ByVal pDoSpec As Boolean = False, Optional ByVal pUCase As Boolean = False)
        pDat = ""
        On Error Resume Next
        If pObj IsNot Nothing Then
            If pObj.FullyQualifiedName IsNot Nothing Then
                Call QBGetVal(pObj.FullyQualifiedName, pDat, , pDoSpec, pUCase)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Assigns Id directly. The Err.Number check is needed because, when the If condition itself
    ''' raises, Resume Next carries on into the If block, and the failed read must not be assigned.
    ''' </summary>
    Public Sub QBGetValListID(ByVal pObj As Object, ByRef pDat As String)
        pDat = ""
        If pObj IsNot Nothing Then
            On Error Resume Next
            If pObj.Id IsNot Nothing Then
                If Err.Number = 0 Then
                    pDat = pObj.Id
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies pObj into pDat: its ToString text when pAsString is True, otherwise the object
    ''' itself. Nothing gives "". With pUCase the value goes through UCase, which turns a non-string
    ''' into its upper-cased text. Errors are ignored, so a failed step leaves the last value
    ''' assigned.
    ''' </summary>
    Public Sub QBGetVal(ByVal pObj As Object, _
                        ByRef pDat As Object, _
                       Optional ByVal pAsString As Boolean = False, _
                       Optional ByVal pDoSpec As Boolean = False, _
                       Optional ByVal pUCase As Boolean = False)

        pDat = 0

        On Error Resume Next

        pDat = ""
        On Error Resume Next
        If pObj IsNot Nothing Then
            If pAsString = True Then
                pDat = pObj.ToString
            Else
                pDat = pObj
            End If
        End If
        If pUCase = True Then
            pDat = UCase(pDat)
        End If
    End Sub

    ''' <summary>
    ''' Stores pDat as a percentage rate on the sales line by putting it in AnyIntuitObject and
    ''' setting ItemElementName to RatePercent. The two must be set together, because the element
    ''' name says which choice field the value stands for. Returns True unless an error is raised,
    ''' in which case the reason goes to pOutReason and False is returned.
    ''' </summary>
    Public Function QBSetValRatePC( _
                    ByRef pObj As Intuit.Ipp.Data.SalesItemLineDetail, _
                    ByRef pDat As Object, _
                    Optional ByRef pBlanksOK As Boolean = False, _
                    Optional ByRef pAsString As Boolean = False, _
                    Optional ByRef pAmtFormat As Boolean = False, _
                    Optional ByRef pOutReason As String = "") As Boolean

        On Error GoTo zErrHandler
        QBSetValRatePC = True

        'if pBylanksOK is false then blank/zero pdat would be ok


        pObj.AnyIntuitObject = pDat
        pObj.ItemElementName = Intuit.Ipp.Data.ItemChoiceType.RatePercent

        Exit Function

zErrHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "QuickBooks Set Val RatePC Err=" & Ern & " " & Erd
        If MyTesting = True Then
            Stop
            Return False
            Resume
        End If
        pOutReason = Msg
        Call DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Return False
    End Function
    ''' <summary>
    ''' Same as QBSetValRatePC, but marks the value as UnitPrice, and pDat is passed by value.
    ''' </summary>
    Public Function QBSetValRate( _
                    ByRef pObj As Intuit.Ipp.Data.SalesItemLineDetail, _
                    ByVal pDat As Object, _
                    Optional ByVal pBlanksOK As Boolean = False, _
                    Optional ByVal pAsString As Boolean = False, _
                    Optional ByVal pAmtFormat As Boolean = False, _
                    Optional ByRef pOutReason As String = "") As Boolean

        On Error GoTo zErrHandler
        QBSetValRate = True

        'if pBylanksOK is false then blank/zero pdat would be ok


        pObj.AnyIntuitObject = pDat
        pObj.ItemElementName = Intuit.Ipp.Data.ItemChoiceType.UnitPrice

        Exit Function

zErrHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "QuickBooks Set Val Rate Err=" & Ern & " " & Erd
        If MyTesting = True Then
            Stop
            Return False
            Resume
        End If
        pOutReason = Msg
        Call DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Return False
    End Function

    ''' <summary>
    ''' Writes text into pObj. A blank pDat writes nothing. The text is cut to pObj.GetMaxLength
    ''' when that is positive and can be reformatted as an amount with CurrencyPurchaseFormat. It is
    ''' then either given to pObj.SetAsString or used to replace pObj itself, which reaches the
    ''' caller because pObj is ByRef.
    ''' </summary>
    Public Sub QBSetValRef( _
                    ByRef pObj As Object, _
                    ByVal pDat As String, _
                    Optional ByVal pBlanksOK As Boolean = False, _
                    Optional ByVal pAsString As Boolean = False, _
                    Optional ByVal pAmtFormat As Boolean = False, _
                    Optional ByRef pOutReason As String = "")
        On Error GoTo zErrHandler 'I still want errors, otherwise this function cannot handle validation errors like invalid dates
        'if pBlanksOK is false then blank/zero pdat would be ok
        If pDat = "" Then Exit Sub
        If Len(pDat) = 0 Then
            If pBlanksOK = False Then Exit Sub
        End If
        Dim mDat As String = pDat
        Dim mAmtFormat As Boolean = pAmtFormat
        Dim mMaxLen As Integer
        ' GetMaxLength is read late-bound under Resume Next; an object without it leaves mMaxLen
        ' at 0, which turns off truncation below.
        On Error Resume Next
        mMaxLen = pObj.GetMaxLength
        If mMaxLen Then 'no error
            Ern = Err.Number
            Erd = Err.Description
            If Ern Then
                'try a different method
                mMaxLen = pObj.GetMaxLength
                Ern = Err.Number
                Erd = Err.Description
                If Ern Then
                    mMaxLen = -3 'unknown
                End If
            End If
        End If
        ' Example: mMaxLen 5 and pDat "ABCDEFG" logs a warning and keeps "ABCDE"; a maximum of 0
        ' or less never truncates.
        If Len(pDat) > mMaxLen Then
            If mMaxLen > 0 Then
                Msg = "Length Exceeded Maximum - truncating " & pDat
                Call fnDebug(Msg, 5, False, True, True, False, False)
                pDat = Left(pDat, mMaxLen)
            End If
        End If
        'ugly, iif or set to zero
        mDat = pDat
        ' With pAmtFormat the text is read by Val before formatting, so "12.5abc" is treated as
        ' 12.5 and text with no leading number as 0.
        If mAmtFormat Then
            mDat = Format(Val(pDat), CurrencyPurchaseFormat)
        End If
        ' From here a failure means pObj refused the value. zErrHandler2 reports it with the
        ' offending data; if the user picks Cancel it sets bStop and the status text, then leaves
        ' through zExit.
        On Error GoTo zErrHandler2
        If pAsString Then
            pObj.SetAsString(mDat)
        Else
            pObj = mDat
        End If
        mMaxLen = mMaxLen
zExit:
        Exit Sub

zErrHandler2:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Error - data (" & pDat & ") is not acceptable to " & AccntAp
        Call fnDebug(Msg, 5, False, True, True, False, False)
        pOutReason = Msg
        Call DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & Msg, "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
        If RetB = MsgBoxResult.Cancel Then
            bStop = True
            formMainlblMsgText = "Operation Stopped (QSV2057)"
        End If
        If MyTesting = True Then
            Stop
            Exit Sub
            Resume
        End If
        Resume zExit

zErrHandler3:
' Errors raised before the write are reported with the data appended to the message, and Cancel
' sets bStop and the status text as in zErrHandler2.
zErrHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "QuickBooks Set Val Ref err=" & Ern & " " & Erd
        If MyTesting = True Then
            Stop
            Resume zErrHandler3
            Resume
        End If
        Msg = Msg & " Data=" & pDat

        pOutReason = Msg
        Call DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & Msg, "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
        If RetB = MsgBoxResult.Cancel Then
            bStop = True
            formMainlblMsgText = "Operation Stopped (QSV2057)"
        End If

        Resume zErrHandler3
    End Sub

End Class
