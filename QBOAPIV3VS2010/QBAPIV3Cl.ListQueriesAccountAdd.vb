' Holds lookups for departments, currencies and employees, plus an account creator, all working
' through QueryService or TheDataService on the shared context. Each lookup picks a query by id
' first, then by name, and otherwise returns everything. It runs the query and collects the
' records; department and currency records are also passed to their array helpers, with the first
' record's id and sync token returned. The account creator splits a colon-separated name into a
' parent path and a leaf, finds or recursively creates the parent, and splits a middle-dot prefix
' off as the account number. It then adds the account, tracking recursion depth in s for its exit
' log.
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.QueryFilter


Partial Public Class QBAPIV3Cl

    ''' <summary>
    ''' The id takes precedence over the name, and either lookup is limited to 1 row. With neither,
    ''' a web app gets its list from RestHelper.getDepartmentList; otherwise all departments are
    ''' queried, limited only by QBOGetLimit.
    ''' </summary>
    Public Shared Function QBAPIDepartmentQuerySub(ByVal pName As String, Optional ByVal pId As String = Nothing, Optional ByRef pOutId As String = "", Optional ByRef pOutSyncToken As String = "", Optional ByRef pOutRetObj As Department = Nothing, Optional ByRef pOutReason As String = "") As List(Of Department)

        Dim dId = pId

        Dim GetLimit As String = QBOGetLimit
        Dim SQLStr As String = Nothing
        Dim oPrevIdFldVal As Object = Nothing
        Dim oRetIdFldVal As Object = Nothing
        Dim mQueryService As QueryService(Of Department)
        Dim errMsg As String = Nothing
        Dim tmpList As New List(Of Department)
        pOutReason = ""
        pOutId = ""
        pOutSyncToken = ""
        pOutRetObj = Nothing

        mQueryService = New QueryService(Of Department)(theContext)
        oRetIdFldVal = Nothing
        oPrevIdFldVal = Nothing
        GetLimit = QBOGetLimit
        Try
            If String.IsNullOrEmpty(pName) = True AndAlso String.IsNullOrEmpty(pId) = True Then
                SQLStr = "SELECT * FROM Department "
                If ThisIsAWebApp Then
                    oRetIdFldVal = mQueryService.ExecuteIdsQuery(SQLStr)
                    tmpList = RestHelper.getDepartmentList(GetMyRestProfile())
                    Return tmpList
                End If
            ElseIf String.IsNullOrEmpty(pId) = False Then
                SQLStr = "SELECT * FROM Department WHERE Id = '" & Replace(pId, "'", "\'") & "' "
                GetLimit = "1"
            Else
                SQLStr = "SELECT * FROM Department WHERE Name = '" & Replace(pName, "'", "\'") & "' "
                GetLimit = "1"
            End If
            ' An empty limit from QBOGetLimit leaves the query without MaxResults.
            If GetLimit <> "" Then
                SQLStr = SQLStr & " MaxResults " & GetLimit & " "
            End If

        Catch ex As Exception
            pOutReason = "abapi Department query Sub failed " & ex.Message
            Return Nothing
        End Try

        Try
            oRetIdFldVal = mQueryService.ExecuteIdsQuery(SQLStr)
            ' Each non-null record is added to the list and passed to AddToDepartmentArrayFromObj.
            ' A False result from that helper neither stops the loop nor changes what is returned.
            For Each oARec As Department In oRetIdFldVal
                If oARec Is Nothing Then
                Else
                    tmpList.Add(oARec)
                    If AddToDepartmentArrayFromObj(oARec, True, pOutReason) = False Then
                        L = L
                    End If
                End If


            Next

        Catch ex As Exception

            ' A failed query still returns the records gathered before the failure, not Nothing.
            ' Only a failure while building the SQL returns Nothing.
            pOutReason = "abapi Department query failed " & ex.Message & " SQL=" & SQLStr
        End Try

        ' The out id and sync token come from the first record, so for an id or name lookup they
        ' identify the single match.
        If aIsNothingOrEmpty(tmpList, "") = False Then
            pOutId = tmpList.Item(0).Id
            pOutSyncToken = tmpList.Item(0).SyncToken
        End If

        Return tmpList

    End Function


    ''' <summary>
    ''' Follows the same rules as the department lookup, without the web-app branch. Each record is
    ''' passed to AddCurrencyToARFromObj.
    ''' </summary>
    Public Shared Function QBAPICurrencyQuerySub(ByVal pName As String, Optional ByVal pId As String = Nothing, Optional ByRef pOutId As String = "", Optional ByRef pOutSyncToken As String = "", Optional ByRef pOutRetObj As Currency = Nothing, Optional ByRef pOutReason As String = "") As List(Of Currency)

        Dim dId = pId

        Dim GetLimit As String = QBOGetLimit
        Dim SQLStr As String = Nothing
        Dim oPrevIdFldVal As Object = Nothing
        Dim oRetIdFldVal As Object = Nothing
        Dim mQueryService As QueryService(Of Currency)
        Dim errMsg As String = Nothing
        Dim tmpList As New List(Of Currency)
        pOutReason = ""
        pOutId = ""
        pOutSyncToken = ""
        pOutRetObj = Nothing

        mQueryService = New QueryService(Of Currency)(theContext)
        oRetIdFldVal = Nothing
        oPrevIdFldVal = Nothing
        GetLimit = QBOGetLimit
        Try
            If String.IsNullOrEmpty(pName) = True AndAlso String.IsNullOrEmpty(pId) = True Then
                SQLStr = "SELECT * FROM Currency "
            ElseIf String.IsNullOrEmpty(pId) = False Then
                SQLStr = "SELECT * FROM Currency WHERE Id = '" & Replace(pId, "'", "\'") & "' "
                GetLimit = "1"
            Else
                SQLStr = "SELECT * FROM Currency WHERE Name = '" & Replace(pName, "'", "\'") & "' "
                GetLimit = "1"
            End If
            If GetLimit <> "" Then
                SQLStr = SQLStr & " MaxResults " & GetLimit & " "
            End If

        Catch ex As Exception
            pOutReason = "abapi Currency query Sub failed " & ex.Message
            Return Nothing
        End Try

        Try
            oRetIdFldVal = mQueryService.ExecuteIdsQuery(SQLStr)
            For Each oARec As Currency In oRetIdFldVal
                If oARec Is Nothing Then
                Else
                    tmpList.Add(oARec)
                    If Not AddCurrencyToARFromObj(oARec, True, True, pOutReason) Then
                        L = L
                    End If
                End If


            Next

        Catch ex As Exception

            pOutReason = "abapi Currency query failed " & ex.Message & " SQL=" & SQLStr
        End Try

        If aIsNothingOrEmpty(tmpList, "") = False Then
            pOutId = tmpList.Item(0).Id
            pOutSyncToken = tmpList.Item(0).SyncToken
        End If

        Return tmpList

    End Function
    Public Shared Function QBAPIEmployeeQuerySub(ByVal pName As String, Optional ByVal pId As String = Nothing, Optional ByRef pOutReason As String = "") As List(Of Employee)

        Dim tmpList As New List(Of Employee)


        Dim dId = pId
        Dim SQLStr As String = Nothing
        Dim oPrevIdFldVal As Object = Nothing
        Dim oRetIdFldVal As Object = Nothing
        Dim mQueryService As QueryService(Of Employee)
        Dim errMsg As String = Nothing
        pOutReason = ""
        mQueryService = New QueryService(Of Employee)(theContext)
        oRetIdFldVal = Nothing
        oPrevIdFldVal = Nothing

        Try
            If String.IsNullOrEmpty(pName) = True AndAlso String.IsNullOrEmpty(pId) = True Then
                SQLStr = "SELECT * FROM employee "
                oRetIdFldVal = mQueryService.ExecuteIdsQuery(SQLStr)
                ' For all employees, a desktop caller gets the query result directly as a list. A
                ' web app gets the list from RestHelper.getEmployeeList instead.
                If Not ThisIsAWebApp Then Return New List(Of Employee)(CType(oRetIdFldVal, IEnumerable(Of Employee)))
                tmpList = RestHelper.getEmployeeList(GetMyRestProfile())
                Return tmpList

            ElseIf String.IsNullOrEmpty(pId) = False Then
                SQLStr = "SELECT * FROM employee WHERE Id = '" & Replace(pId, "'", "\'") & "' MaxResults 1"
            Else

                ' A colon marks a hierarchical name, matched on FullyQualifiedName; otherwise
                ' DisplayName is matched. Either way only one row is requested.
                If pName.Contains(":") Then
                    SQLStr = "SELECT * FROM employee WHERE FullyQualifiedName = '" & Replace(pName, "'", "\'") & "' MaxResults 1"
                Else
                    SQLStr = "SELECT * FROM employee WHERE DisplayName = '" & Replace(pName, "'", "\'") & "' MaxResults 1"
                End If
            End If


        Catch ex As Exception
            pOutReason = "abapi Employee query failed " & ex.Message
            Return Nothing
        End Try

        Try
            ' FirstOrDefault keeps at most one employee, so the list holds zero or one element. A
            ' failure returns the empty list with the reason set.
            Dim oARec As Employee = Linq.Enumerable.FirstOrDefault(mQueryService.ExecuteIdsQuery(SQLStr))
            If (oARec Is Nothing) = False Then
                tmpList.Add(oARec)
            End If

        Catch ex As Exception

            pOutReason = Convert.ToString("abapi employee query failed " & ex.Message & " SQL=") & SQLStr
        End Try

        Return tmpList

    End Function


    ''' <summary>
    ''' Returns True only when the service hands back the created account. pOutID and pOutSyncToken
    ''' are ByRef, which lets the recursive parent call return the new parent's id and token.
    ''' </summary>
    Public Shared Function QBAPIAccountAddSub(ByVal pName As String, ByVal pAccountType As AccountTypeEnum, Optional ByVal pAccntNum As String = "", Optional ByVal pBankNum As String = "", Optional ByVal pDesc As String = "", Optional ByVal pParent As String = "", Optional ByVal pOpenBalAmtStr As String = "", Optional ByVal pOpenBalDate As String = "", Optional ByRef pOutID As String = "", Optional ByRef pOutSyncToken As String = "", Optional ByRef pOutRetObj As Account = Nothing, Optional ByVal pAddParents As Boolean = True, Optional ByRef pOutReason As String = "") As Boolean
        Dim tog As Integer = 0
        Dim sfld As String
        Dim retVal As Boolean = Nothing
        Dim errMsg As String = Nothing
        Dim oRetObj As Account
        Dim aTMP As List(Of Account)
        Dim ParentName As String = pParent
        Dim aval As String = ""
        oRetObj = New Account()
        pOutReason = ""
        pOutID = ""
        pOutSyncToken = ""
        pOutRetObj = Nothing
        ' One space on each side of a colon is removed so hierarchy parts split cleanly: "Assets :
        ' Bank" becomes "Assets:Bank".
        pName = Replace(Replace(pName, " :", ":"), ": ", ":")
        sfld = Trim(pName)

        If pName = "" Then
            pOutReason = "Account Name Missing "
            GoTo fin

        ElseIf pAccountType < 0 Then
            pOutReason = "Account Type (" & pAccountType & ") Invalid Name=" & pName
            GoTo fin
        End If

        ' s tracks how deeply this function is nested, for the exit log. It is decremented at fin
        ' and in the Catch.
        s += 1
        Dim parntid As String = ""
        Dim parentSyncToken As String = ""

        ' For "Assets:Bank:Checking", the leaf "Checking" becomes the new account's name.
        ' "Assets:Bank" becomes the parent path, which is queried with the same account type.
        If pName.Contains(":") Then
            sAR = Split(pName, ":")
            sfld = sAR.Last
            ReDim Preserve sAR(sAR.Length() - 2)
            ParentName = Join(sAR, ":")

            aTMP = QBAPIAccountQuerySub("", ParentName, Nothing, Nothing, Nothing, pAccountType, Nothing, "", "", False, True, Nothing, "true", pOutReason)

            If aIsNothingOrEmpty(aTMP, "") Then
                ' A missing parent is created by calling this function on the parent path, which
                ' recurses up through each missing level. Its id and sync token come back through
                ' parntid and parentSyncToken. The jump past the next block keeps the caller's
                ' account type.
                If pAddParents Then
                    'really this should be done by topmost parent first
                    If QBAPIAccountAddSub(ParentName, pAccountType, , , , , , , parntid, parentSyncToken, , True, pOutReason) = False Then
                        s = -93
                        pOutReason = "Failed to add Account Parent Query failed Name=" & pName & "Parent=" & ParentName & " " & pOutReason
                        GoTo fin
                    End If
                    GoTo fin2
                Else
                    pOutReason = "Parent not found and set not to add parents " & ParentName
                    GoTo fin
                End If
            End If

            ' When the parent already exists, the new account takes the parent's type if that type
            ' is specified.
            If aTMP(0).AccountTypeSpecified Then
                pAccountType = aTMP(0).AccountType
            End If
            parntid = aTMP(0).Id
            parentSyncToken = aTMP(0).SyncToken
            pParent = ParentName
        End If

fin2:
        ' A name such as "1000 · Checking" is split on the middle dot. The trimmed first part
        ' replaces pAccntNum, the trimmed second part becomes the name, and any further parts are
        ' ignored.
        If sfld.Contains("·") Then

            'remove running numbers

            sAR3 = Split(sfld, "·")

            If sAR3.Length > 2 Then
                tog = tog
            End If

            If pAccntNum = "" Then
                pAccntNum = sAR3(0).Trim
            End If
            sfld = sAR3(1).Trim
            pAccntNum = sAR3(0).Trim

        End If

        pOutRetObj = New Account()
        oRetObj.AccountType = pAccountType
        oRetObj.AccountTypeSpecified = True
        oRetObj.Name = sfld
        QBSetVal(oRetObj.AcctNum, pAccntNum, False, False, False, True, False, "")
        QBSetVal(oRetObj.Description, pDesc, False, False, False, True, False, "")
        QBSetVal(oRetObj.BankNum, pBankNum, False, False, False, True, False, "")

        ' The parent reference carries the parent path as its name and the id found or created
        ' above.
        If ParentName <> "" Then
            oRetObj.ParentRef = New ReferenceType
            With oRetObj.ParentRef
                QBSetVal(.name, ParentName, False, False, False, True, False, "")
            End With
            oRetObj.ParentRef.Value = parntid
        End If

        ' The opening balance date is set only when pOpenBalDate parses as a date. A non-numeric
        ' amount adds a note to pOutReason, but the account is still sent without a balance.
        If IsDate(pOpenBalDate) = True Then
            oRetObj.OpeningBalanceDate = pOpenBalDate
            oRetObj.OpeningBalanceDateSpecified = True
        End If

        If pOpenBalAmtStr <> "" Then
            If Decimal.TryParse(pOpenBalAmtStr, oRetObj.OpeningBalance) = True Then
                oRetObj.OpeningBalanceSpecified = True
            Else
                pOutReason = pOutReason & " Account Open Balance is not numeric Account=" & pName
            End If

        End If

        Try
            ' On success, the new id and token are returned and the account is passed to
            ' AddToAccountArrayFromObj, whose result does not change the return value.
            pOutRetObj = TheDataService.Add(oRetObj)

            retVal = (Not pOutRetObj Is Nothing)


            If retVal = True Then
                pOutID = pOutRetObj.Id
                pOutSyncToken = pOutRetObj.SyncToken
                If AddToAccountArrayFromObj(pOutRetObj, True, True, pOutReason) = False Then
                    L = L
                End If
            End If
        Catch ex As Exception
            pOutReason = "AB API Account Add Sub Err=" & ex.Message

            If MyTesting = True Then
                L = 0
                Stop
            End If
            ' Service validation errors arrive as an inner IdsException. Its message and first
            ' detail are appended, and the request is serialized to XML and logged.
            Dim more = TryCast(ex.InnerException, Intuit.Ipp.Exception.IdsException)
            If more IsNot Nothing AndAlso more.InnerExceptions IsNot Nothing AndAlso more.InnerExceptions.Count > 0 Then
                pOutReason += vbCrLf + more.Message + vbCrLf + more.InnerExceptions(0).Detail
            End If

            If oRetObj Is Nothing = False Then
                aval = XmlSerializeObj2String(oRetObj, "", "")
                fnDebug("Account Request=" & vbCrLf & aval, 5, False, True, True, False, False)
            End If

            ' The Catch returns directly and skips the exit log at fin. retVal is still False
            ' unless the service call itself had already succeeded.
            s -= 1
            Return retVal

        End Try
fin:
        s -= 1
        fnDebug("AB API Account Add Sub Exit " & retVal & " " & pOutReason & " Level=" & s, 5, False, True, True, False, False)
        Return retVal
    End Function

End Class
