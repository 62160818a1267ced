' Queries QuickBooks Online for service items, employees and vendors, and adds payment methods
' through the shared data service. Each query routine calls QBOpen first, then a QBAPI...QuerySub
' helper whose list lands in a class-level variable, and then walks that list into the caller's
' Collection, a name array filled from index 1 and ByRef outputs. Those outputs end up describing
' the last record added. Failures jump to a per-routine handler that logs through fnDebug, copies
' the message into pOutReason and reports it through DoErrorsNoReturn or DoErrorsNoReturnStd.
Option Strict Off
Option Explicit On

Imports DevDefined.OAuth.Consumer
Imports DevDefined.OAuth.Framework
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.LinqExtender
Imports System.Xml

Imports System.Collections.Generic
Partial Public Class QBCommonCL
    '----------
    '-------------

    '--------------------



    Public Function ItemPaymentQuerySub(Optional ByRef pItem As Object = "", _
                    Optional ByRef pActive As Object = 1, Optional ByRef pFromModDate As Object = "", _
                    Optional ByRef pToModDate As Object = "", _
                    Optional ByRef pFromCreatedDate As Object = "", _
                    Optional ByRef pToCreatedDate As Object = "", Optional ByRef pItemType As Object = "", Optional ByRef pListIDAR As Object = "", _
                    Optional ByRef pListID As Object = "", _
                    Optional ByRef pReportErr As Object = False, Optional ByRef pCol As Collection = Nothing, Optional ByRef pAR As Object = Nothing, Optional ByRef pOutRetObj As Object = Nothing, Optional ByRef pOutReason As String = "") As Boolean

    End Function
    Public Function ItemServiceQuerySub(Optional ByRef pItem As Object = "", _
                    Optional ByRef pActive As Object = 1, Optional ByRef pFromModDate As Object = "", _
                    Optional ByRef pToModDate As Object = "", _
                    Optional ByRef pFromCreatedDate As Object = "", _
                    Optional ByRef pToCreatedDate As Object = "", Optional ByRef pItemType As Object = "", Optional ByRef pListIDAR As Object = "", _
                    Optional ByRef pListID As Object = "", _
                    Optional ByRef pReportErr As Object = False, Optional ByRef pCol As Collection = Nothing, Optional ByRef pAR As Object = Nothing, Optional ByRef pOutRetObj As Object = Nothing, Optional ByRef pOutReason As String = "") As Boolean
        ' Errors jump to derror, which can resume at the next statement, retry under MyTesting, or
        ' report the error and leave through derrExit.
        On Error GoTo derror
        Dim rBCnt As Integer
        Dim rARCnt As Integer
        Dim AR As Object
        Dim ret As Boolean = False
        Dim NumItems As Integer
        Dim ItemService As Intuit.Ipp.Data.Item
        ' Outputs are reset up front, so a failed or empty query leaves no values from an earlier
        ' call.
        pOutReason = ""
        fnDebug("Item Service QuerySub entered " & pItem, 5, False, True, True, False, False)
        Call CollectionClear(pCol)
        pOutRetObj = Nothing
        NumItems = 0
        ' The caller gets a one-slot array even when nothing is found, so it can index slot 0
        ' without checking for Nothing.
        pAR = New Object(NumItems) {}
        QBOpen("", True, False, "", False, True, "XML", "")
        ItemService = New Intuit.Ipp.Data.Item

        ' The list is stored in the class-level ItemServiceRetList, so other members can read it
        ' after this returns. The numeric arguments are passed through to QBAPIItemQuerySub
        ' unchanged.
        ItemServiceRetList = QBAPIItemQuerySub(pItem, pListID, "", False, CType(0, Intuit.Ipp.Data.ItemTypeEnum), Nothing, True, True, False, _
                                               CType(-4, QBAPIV3Cl.ENMatchCriterion), "", "", False, "", False, Nothing, 0, -33, _
                                               CType(-3, Intuit.Ipp.Data.ItemTypeEnum), Nothing, Nothing, False, "", "", pOutReason)
        ' Keeps the first response of the shared response set, when one exists, in the class-level
        ' Response.
        If ResponseMsgSetD IsNot Nothing Then Response = ResponseMsgSetD.ResponseList(0)
        If ItemServiceRetList IsNot Nothing Then 'v3
            ' True means a list came back, even an empty one. Otherwise the function keeps its
            ' default of False.
            ItemServiceQuerySub = True
            NumItems = ItemServiceRetList.Count
            ' The array gets Count+1 slots because names start at index 1. For example, 3 items
            ' give slots 0 to 3, with slot 0 left empty.
            pAR = New Object(NumItems) {}

            For Each ItemServiceRet In ItemServiceRetList
                pCol.Add(ItemServiceRet)
                ' The counter is incremented before the store, which is why the first name goes
                ' into slot 1.
                rARCnt = rARCnt + 1
                pAR(rARCnt) = ItemServiceRet.FullyQualifiedName
                ' This is overwritten on every pass, so after the loop it holds the last item in
                ' the list.
                pOutRetObj = ItemServiceRet
            Next
        End If


derrExit:
        ' Both the normal and the error path log the result and pOutReason here before returning.
        fnDebug("Item Service Query Sub Exit " & ItemServiceQuerySub & " " & pOutReason, 5, False, True, True, False, False)
        Exit Function
derror:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Item Service Query sub err=" & Ern & " hex (" & Hex(Ern) & ") " & Erd
        ' Under MyTesting the handler breaks into the debugger and then retries the statement that
        ' failed.
        If MyTesting Then
            Stop
            Resume
        End If
        ' An error equal to qbErrNotInVer is skipped, and execution continues at the next
        ' statement.
        If Ern = qbErrNotInVer Then
            Resume Next
        End If
        fnDebug(Msg, 5, False, True, True, False, False)
        pOutReason = Msg
        ' Other errors are reported to the user and the routine leaves through derrExit. Its
        ' result stays whatever it was when the error happened.
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Resume derrExit
    End Function
    ''' <summary>
    ''' Reads employees, optionally by Id or name, and keeps only those whose last-update time falls
    ''' inside the optional modified-date window.
    ''' </summary>
    Public Function EmployeeQuerySub(Optional pName As String = "", Optional pMatchCriterion As Object = "", Optional pListID As String = "", _
                Optional pActive As Object = 1, Optional ByRef pCol As Collection = Nothing, Optional ByRef pAR() As String = Nothing, _
                Optional ByVal pUseIteration As Boolean = True, Optional ByVal pIterationMax As Integer = 100, _
            Optional pFromModDate As String = "", Optional pFromModTime As String = "", Optional pToModDate As String = "", Optional pToModTime As String = "", Optional ByRef pOutRetObj As Intuit.Ipp.Data.Employee = Nothing, Optional ByRef pOutListID As String = "", Optional ByRef pOutEditSequence As String = "", Optional ByRef pOutReason As String = "") As Boolean

        Const FuncNameAlt As Integer = 4
            Dim WhereAt As String
            Dim Err23499 As Integer = 0
            Dim Err23500 As Integer = 0
            Dim Err23501 As Integer = 0
            Dim Err23502 As Integer = 0
            Dim Err23599 As Integer = 0
            Dim NumIteMsg As Integer
            Dim ItemIdx As Integer
            Dim ItemCnt As Integer
            Dim RetItemIdx As Integer
            Dim RetItemCnt As Integer
            Dim IteLogicExitDo As Boolean
            Dim IteRequestMsgSet As Object
            Dim IteResponseMsgSet As Object
            Dim IteResponseList As Object
            Dim TempItemAR() As String
            Dim TempItemCnt As Integer
            Dim IteLogicExit As Boolean
            Dim IteLogicOk As Integer
            Dim ReturnStatusCode As Integer
            Dim EmployeeRet As Intuit.Ipp.Data.Employee
            Dim Name As String

            On Error GoTo derror
            pOutReason = ""
            pOutEditSequence = ""
            pOutListID = ""
            pOutRetObj = Nothing

            fnDebug("Employee Query Sub Entered" & pName, 5, False, True, True, False, False)


            Dim Iterating As Boolean
            CommonStubNew.WhereAt = "VQS INIT"
            Iterating = False
            ' Iteration would be allowed only for an unfiltered request: no name, no Id, a
            ' non-zero pIterationMax and not DoingQBOE.
            If pUseIteration Then
                If Not DoingQBOE Then
                    If pIterationMax <> 0 Then
                        If pName = "" Then
                            If pListID = "" Then
                                Iterating = True
                            End If
                        End If
                    End If
                End If
            End If
            Call CollectionClear(pCol)

            ' pAR is reset to a single slot, so callers get an array back even when no employee
            ' matches.
            ReDim pAR(0)

            QBOpen("", True, False, "", False, True, "XML", "")



            EmployeeQuery = New Intuit.Ipp.Data.Employee
            ' An Id takes precedence over a name. A name is set on the query object only when
            ' pMatchCriterion is empty.
            If pListID <> "" Then
                EmployeeQuery.Id = pListID
            Else
                If pName <> "" Then
                    If Len(pMatchCriterion) <= 0 Then
                        EmployeeQuery.FullyQualifiedName = pName
                    End If
                End If


            End If

            ' Iterating is forced back to False here. The While loop therefore makes one pass and
            ' leaves through one of the Exit While statements.
            Iterating = False
            WhereAt = ""
            IteLogicOk = 1

            RetItemIdx = 0
            While IteLogicOk
                ' The fetch receives only the name and Id. The modified-date limits are applied
                ' below, one record at a time.
                EmployeeRetList = QBAPIEmployeeQuerySub(pName, pListID, pOutReason)
                If EmployeeRetList IsNot Nothing AndAlso EmployeeRetList.Count > 0 Then 'v3
                        ' The array is sized to the full list count, but only records that pass
                        ' the date filter are stored, starting at index 1. Slots for filtered-out
                        ' records remain Nothing at the end.
                        ReDim pAR(EmployeeRetList.Count)



                        For Each EmployeeRet In EmployeeRetList
                            ' The lower bound joins date and time with a space, and Trim removes
                            ' the trailing space when pFromModTime is empty. Records updated
                            ' before that moment are skipped.
                            If pFromModDate <> "" AndAlso EmployeeRet.MetaData.LastUpdatedTime < CDate(Trim(pFromModDate & " " & pFromModTime)) Then Continue For
                            ' When no to-time is given, the upper bound becomes 23:59:59 on
                            ' pToModDate, so records updated at any time on that day are kept.
                            If pToModDate <> "" AndAlso EmployeeRet.MetaData.LastUpdatedTime > CDate(pToModDate & " " & If(pToModTime = "", "23:59:59", pToModTime)) Then Continue For
                            ' RetItemIdx counts only the records kept. It appears as Count in the
                            ' exit log.
                            RetItemIdx = RetItemIdx + 1
                            EmployeeQuerySub = True
                            ' Errors while reading CompanyName are ignored. The normal handler is
                            ' restored straight afterwards.
                            On Error Resume Next
                            Name = EmployeeRet.FullyQualifiedName
                            If EmployeeRet.CompanyName IsNot Nothing Then
                                Name = EmployeeRet.CompanyName
                            End If
                            On Error GoTo derror
                            ' The array receives FullyQualifiedName for every kept employee.
                            Name = EmployeeRet.FullyQualifiedName
                            pCol.Add(EmployeeRet)
                            pAR(RetItemIdx) = Name
                            ' The Id and SyncToken are overwritten on each kept record, so after
                            ' the loop they belong to the last one.
                            pOutListID = EmployeeRet.Id
                            pOutEditSequence = EmployeeRet.SyncToken
                            pOutRetObj = EmployeeRet
                        Next
                        If Iterating Then
                        Else
                            Exit While
                        End If
                Else
                    'nothing retrieved all done
                    fnDebug("Employee Query Sub nothing from QuickBooks", 5, False, True, True, False, False)
                End If
                If Not Iterating Then
                    Exit While
                End If
            End While

            ' Normal completion logs the result and the kept count, then jumps past the error
            ' handler to the end.
            fnDebug("Employee Query Sub sub exit " & EmployeeQuerySub & " " & pOutReason & " Count=" & RetItemIdx, 5, False, True, True, False, False)
            GoTo derrExit
derror:
            Ern = Err.Number
            Erd = Err.Description
            Msg = "Employee Query Sub Err=" & Ern & " " & Erd
            ' An error equal to qbErrNotInVer resumes at the next statement, before any logging.
            If Ern = qbErrNotInVer Then
                Resume Next
            End If
            If MyTesting Then
                Stop
                If Ern = qbErrNotInVer Then
                    Resume Next
                End If
                Resume
            End If
            fnDebug(Msg, 5, False, True, True, False, False)
            If Ern = qbErrNotInVer Then
                Resume Next
            End If
            pOutReason = Msg
            ' Other errors are reported with the message in pOutReason, and the function returns
            ' False.
            DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
            Return False
derrExit:
    End Function
    ''' <summary>
    ''' Reads vendors by Id, name, creation range or modified range, and can also register each
    ''' vendor through AddVendorToArray.
    ''' </summary>
    Public Function VendorQuerySub(Optional pName As String = "", Optional pMatchCriterion As Object = "", Optional pListID As String = "", _
            Optional pActive As Object = 1, Optional ByRef pCol As Collection = Nothing, Optional ByRef pAR() As String = Nothing, _
            Optional ByVal pUseIteration As Boolean = True, Optional ByVal pIterationMax As Integer = 100, _
        Optional pFromModDate As String = "", Optional pFromModTime As String = "", Optional pToModDate As String = "", Optional pToModTime As String = "", Optional ByRef pOutRetObj As Intuit.Ipp.Data.Vendor = Nothing, Optional ByRef pOutListID As String = "", Optional ByRef pOutEditSequence As String = "", Optional ByRef pAddToArAndCollection As Boolean = False, Optional pClearCol As Boolean = True, Optional ByVal pDateTimeCreateFromStr As String = "", Optional ByVal pDateTimeCreateToStr As String = "", Optional ByRef pOutReason As String = "") As Boolean

        Const FuncNameAlt As Integer = 4
        Dim WhereAt As String
        Dim Err23499 As Integer = 0
        Dim Err23500 As Integer = 0
        Dim Err23501 As Integer = 0
        Dim Err23502 As Integer = 0
        Dim Err23599 As Integer = 0
        Dim NumIteMsg As Integer
        Dim ItemIdx As Integer
        Dim ItemCnt As Integer
        Dim RetItemIdx As Integer
        Dim RetItemCnt As Integer
        Dim IteLogicExitDo As Boolean
        Dim IteRequestMsgSet As Object
        Dim IteResponseMsgSet As Object
        Dim IteResponseList As Object
        Dim TempItemAR() As String
        Dim TempItemCnt As Integer
        Dim IteLogicExit As Boolean
        Dim IteLogicOk As Integer
        Dim ReturnStatusCode As Integer

        Dim pFromModDateTime As String = ""
        Dim pFromModDateOnly As String = ""
        Dim pToModDateTime As String = ""
        Dim pToModDateOnly As String = ""
        On Error GoTo derror
        pOutReason = ""
        pOutEditSequence = ""
        pOutListID = ""
        pOutRetObj = Nothing

        fnDebug("Vendor Query Sub Entered" & pName, 5, False, True, True, False, False)


        Dim Iterating As Boolean
        CommonStubNew.WhereAt = "VQS INIT"
        Iterating = False
        If pUseIteration Then
            If Not DoingQBOE Then
                If pIterationMax <> 0 Then
                    If pName = "" Then
                        If pListID = "" Then
                            Iterating = True
                        End If
                    End If
                End If
            End If
        End If
        ' A new Collection is created when none was passed. An existing one is cleared only when
        ' pClearCol is True, so passing False appends these vendors to earlier results.
        If pCol Is Nothing OrElse pClearCol Then
            If pCol IsNot Nothing Then pCol.Clear() Else pCol = New Collection
        End If

        ReDim pAR(0)

        QBOpen("", True, False, "", False, True, "XML", "")

        VendorQuery = New Intuit.Ipp.Data.Vendor
        If pListID <> "" Then
            VendorQuery.Id = pListID
        Else
            If pName <> "" Then
                ' As with employees, the name goes on the query object only when pMatchCriterion
                ' is empty. An Id wins over a name.
                If Len(pMatchCriterion) <= 0 Then
                    VendorQuery.FullyQualifiedName = pName
                End If
            End If


        End If

        ' Iterating is reset here, so the loop below makes a single pass.
        Iterating = False
        WhereAt = ""
        IteLogicOk = 1
        RetItemIdx = 0
        While IteLogicOk
            pFromModDateOnly = ""
            pFromModDateTime = ""
            Dim pFromModTimeAdj As String = ""
            ' Date and optional time are joined with a "T" separator. A date with no time passes
            ' just the date. A time with no date is ignored.
            If pFromModDate <> "" Then
                If pFromModTime <> "" Then pFromModTimeAdj = "T" & pFromModTime
                pFromModDateTime = pFromModDate & pFromModTimeAdj
            End If
            pToModDateOnly = ""
            pToModDateTime = ""
            Dim pToModTimeAdj As String = ""
            If pToModDate <> "" Then
                If pToModTime <> "" Then pToModTimeAdj = "T" & pToModTime
                pToModDateTime = pToModDate & pToModTimeAdj
            End If
            ' Creation and modified limits are passed to QBAPIVendorQuerySub, so no per-record
            ' date check is made here, unlike the employee query.
            VendorRetList = QBAPIVendorQuerySub(pName, pListID, pDateTimeCreateFromStr, pDateTimeCreateToStr, pFromModDateTime, pToModDateTime, pOutReason)
            If VendorRetList IsNot Nothing AndAlso VendorRetList.Count > 0 Then 'v3
                    ' Sized to the list count with names stored from index 1. The last slot is
                    ' filled and slot 0 stays empty.
                    ReDim pAR(VendorRetList.Count)
                    Dim Name As String

                    For Each VendorRet In VendorRetList
                        RetItemIdx += 1
                        VendorQuerySub = True
                        ' The name falls back from FullyQualifiedName to DisplayName. A non-empty
                        ' CompanyName then replaces either one.
                        If VendorRet.FullyQualifiedName IsNot Nothing Then
                            Name = VendorRet.FullyQualifiedName
                        Else
                            Name = VendorRet.DisplayName
                        End If
                        If VendorRet.CompanyName IsNot Nothing Then
                            Name = VendorRet.CompanyName
                        End If
                        pCol.Add(VendorRet)
                        pAR(RetItemIdx) = Name
                        ' The Id, SyncToken and object are overwritten on each record, so they
                        ' describe the last vendor walked.
                        pOutListID = VendorRet.Id
                        pOutEditSequence = VendorRet.SyncToken
                        pOutRetObj = VendorRet
                        If pAddToArAndCollection Then
                            ' If registering a vendor fails and the shared RetB holds Cancel, Exit
                            ' While leaves both loops at once. Vendors after that one are not
                            ' processed.
                            If Not AddVendorToArray(VendorRet, True, True, -3, pOutReason) Then
                                If RetB = MsgBoxResult.Cancel Then
                                    Exit While
                                End If
                            End If
                        End If

                    Next
                    If Iterating Then
                    Else
                        Exit While
                    End If
            Else
                'nothing retrieved all done
                fnDebug("Vendor Query Sub nothing from QuickBooks", 5, False, True, True, False, False)
                ' An empty result is logged. With iteration off, the loop ends immediately.
                If Iterating Then
                Else
                    Exit While
                End If
            End If
        End While

        ' The exit log shows the result, pOutReason and the number of vendors walked.
        fnDebug("Vendor Query Sub sub exit " & VendorQuerySub & " " & pOutReason & " Count=" & RetItemIdx, 5, False, True, True, False, False)
        GoTo derrExit
derror:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Vendor Query Sub Err=" & Ern & " " & Erd
        If Ern = qbErrNotInVer Then
            Resume Next
        End If
        ' Under MyTesting the debugger stops. The value of L then picks the next step: 0 retries
        ' the statement, 1 returns False, 2 resumes at the next statement.
        If MyTesting Then
            L = 0
            Stop
            If L = 0 Then
                Resume
            End If
            If L = 1 Then
                Return False
            End If
            If L = 2 Then
                Resume Next
            End If
        End If
        fnDebug(Msg, 5, False, True, True, False, False)
        If Ern = qbErrNotInVer Then
            Resume Next
        End If
        pOutReason = Msg
        ' Non-skipped errors end with a report, the message in pOutReason and a False result.
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Return False
derrExit:


    End Function
    Public Function ShipMethodAddSub(ByRef pName As Object, Optional ByRef pReportErr As Object = True, Optional ByRef pOutRetObj As Object = Nothing, Optional ByRef pOutListID As Object = Nothing, Optional ByRef pOutReason As String = "") As Boolean

    End Function
    Public Function PaymentMethodAddSub(ByRef pName As Object, Optional ByRef pReportErr As Object = True, Optional ByRef pOutRetObj As Object = Nothing, Optional ByRef pOutListID As Object = Nothing, Optional ByRef pOutReason As String = "") As Boolean
        ' Any failure jumps to LclErr, which records the reason and still reaches the exit log.
        On Error GoTo LclErr
        QBOpen("", True, False, "", False, True, "XML", "")
        pOutRetObj = Nothing : pOutListID = "" : pOutReason = ""
        ' The name is trimmed before the add. The object returned by the service, including its
        ' new Id, becomes pOutRetObj.
        pOutRetObj = QBAPIV3Cl.TheDataService.Add(New PaymentMethod With {.Name = Trim(pName)})
        pOutListID = pOutRetObj.Id
        ' The new method is also added to the array kept by QBAPIV3Cl, so later lookups can find
        ' it without another query.
        QBAPIV3Cl.AddToPaymentMethodArrayFromObj(pOutRetObj)
        ' True is set only after both the add and the array update succeed. Any error leaves the
        ' result False.
        PaymentMethodAddSub = True
        GoTo TheExit

LclErr:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Payment Method Add Sub err=" & Ern & " " & Erd
        pOutReason = Msg
        ' The error is shown to the user only when pReportErr is truthy. pOutReason is set either
        ' way.
        If pReportErr Then DoErrorsNoReturnStd(Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
        Resume TheExit
TheExit:
        fnDebug("Payment Method Add Sub Exit " & PaymentMethodAddSub & " " & pOutReason, 5, False, True, True, False, False)
    End Function
End Class
