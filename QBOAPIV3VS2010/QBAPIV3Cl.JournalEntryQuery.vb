' Builds a QuickBooks Online query for journal entries from the first criterion the caller fills:
' id, document number, transaction dates, creation dates, update dates, or none. It runs the query
' through a QueryService and returns the matches as a list. When a page limit applies, the second
' Try pages through results, appending each page until one comes back empty. A name is not part of
' the SQL; entries are kept only if some line's entity reference carries that name. The last kept
' entry's object, id and sync token also come back through the ByRef outputs.
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.QueryFilter

Partial Public Class QBAPIV3Cl

    ''' <summary>
    ''' pType defaults to a negative value, so the PaymentType filter is added only when the caller
    ''' passes a real value of 0 or more. A bad date sets pOutReason and returns the empty list,
    ''' while an exception returns Nothing.
    ''' </summary>
    Public Shared Function QBAPIJournalEntryQuerySub(Optional ByVal pName As String = Nothing, Optional ByVal pId As String = Nothing, Optional ByVal pDocNum As String = Nothing, Optional ByVal pType As PaymentTypeEnum = CType(-3, PaymentTypeEnum), Optional ByVal pTxnDateFrom As String = Nothing, Optional ByVal pTxnDateTo As String = Nothing, Optional ByVal pModDateFrom As String = Nothing, Optional ByVal pModTimeFrom As String = Nothing, Optional ByVal pModDateTo As String = Nothing, Optional ByVal pModTimeTo As String = Nothing, Optional ByVal pCreateDateFrom As String = Nothing, Optional ByVal pCreateTimeFrom As String = Nothing, Optional ByVal pCreateDateTo As String = Nothing, Optional ByVal pCreateTimeTo As String = Nothing, Optional pIDAR() As String = Nothing, Optional ByRef pOutID As String = "", Optional ByRef pOutSyncToken As String = "", Optional ByRef pOutRetObj As JournalEntry = Nothing, Optional ByRef pOutReason As String = "") As List(Of JournalEntry)

        Dim aId As String = pId
        Dim WSQL As String = Nothing
        Dim WSQLORG As String
        Dim WSQLBLD As String = Nothing
        Dim I2 As Integer
        Dim WDATE As DateTime
        Dim bIdEntered As Boolean
        Dim bByName As Boolean

        pOutReason = ""
        pOutID = ""
        pOutSyncToken = ""
        pOutRetObj = Nothing
        Dim pRetList As New List(Of JournalEntry)
        Dim WSQLAPP As String = " WHERE "

        'try at batching MaxResults x
        Dim QueryService As New QueryService(Of JournalEntry)(theContext)

        Dim userResponse1 As Object = Nothing
        Dim userResponse As Object = Nothing
        Dim qLimit As String = QBOGetLimit

        ' bIdEntered is True only when neither pId nor pDocNum is given. Those are exactly the
        ' branches that reach the paging code with a limit, and it gates the STARTPOSITION
        ' placeholder there.
        bIdEntered = If(pId <> "" OrElse pDocNum <> "", False, True)
        Try

            If Not String.IsNullOrEmpty(pId) Then '<=========================================================Id sent over
                ' Single quotes are escaped with a backslash before quoting. The id query asks for
                ' at most 2 rows and clears qLimit, so no paging is added.
                WSQL = "SELECT * FROM JournalEntry WHERE Id = '" & pId.Replace("'", "\'") & "' MaxResults 2"
                qLimit = ""

            ElseIf Not String.IsNullOrEmpty(pDocNum) Then '<=========================================================DocNum sent over
                ' A document number can repeat, so up to 1000 rows are fetched in one query
                ' without paging.
                WSQL = "SELECT * FROM JournalEntry WHERE DocNumber = '" & pDocNum.Replace("'", "\'") & "' "
                If pType >= 0 Then
                    WSQL &= " AND PaymentType = '" & pType.ToString & "' "
                End If
                WSQL &= "  MaxResults 1000 "
                qLimit = ""

            ElseIf Not String.IsNullOrEmpty(pTxnDateFrom) OrElse Not String.IsNullOrEmpty(pTxnDateTo) Then '<=======================Txn date range

                qLimit = QBOGetLimit
                ' WSQL is still Nothing here, which compares equal to "" in VB, so the SELECT is
                ' started in this branch.
                If WSQL = "" Then WSQL = "SELECT * FROM JournalEntry "

                ' WSQLAPP starts as " WHERE " and becomes " AND " after the first condition, so
                ' From and To combine into one clause. Transaction dates carry no time and are
                ' written yyyy-MM-dd.
                If pTxnDateFrom <> "" Then
                    If Not IsDate(pTxnDateFrom) Then
                        pOutReason = "Date From is not a proper date " & pTxnDateFrom
                        GoTo nextx
                    End If
                    WDATE = pTxnDateFrom
                    WSQL &= WSQLAPP & " TxnDate >='" &
                                Replace(Format(WDATE, "yyyy-MM-dd"), " ", "T") & "' "
                    WSQLAPP = " AND "
                End If
                If pTxnDateTo <> "" Then
                    If Not IsDate(pTxnDateTo) Then
                        pOutReason = "Date To is not a proper date " & pTxnDateTo
                        GoTo nextx
                    End If
                    WDATE = CDate(pTxnDateTo)
                    WSQL &= WSQLAPP & " TxnDate <='" &
                                                    Replace(Format(WDATE, "yyyy-MM-dd"), " ", "T") & "' "
                    WSQLAPP = " AND "
                End If

            ElseIf Not String.IsNullOrEmpty(pCreateDateFrom) OrElse Not String.IsNullOrEmpty(pCreateDateTo) _
                    OrElse Not String.IsNullOrEmpty(pCreateTimeFrom) OrElse Not String.IsNullOrEmpty(pCreateTimeTo) Then '<===============Create date range

                qLimit = QBOGetLimit
                If WSQL = "" Then WSQL = "SELECT * FROM JournalEntry "

                If pCreateDateFrom <> "" OrElse pCreateTimeFrom <> "" Then
                    ' A time without a date is rejected, because the date part must be present and
                    ' the joined date and time must parse. With a time, the bound is written as
                    ' the date, a T, then HH:mm:ss; without one, only the date is used.
                    If pCreateDateFrom = "" OrElse Not IsDate(Trim(pCreateDateFrom & " " & pCreateTimeFrom)) Then
                        pOutReason = "Date From is not a proper date " & pCreateDateFrom
                        GoTo nextx
                    End If
                    WDATE = CDate(Trim(pCreateDateFrom & " " & pCreateTimeFrom))
                    WSQL &= WSQLAPP & " MetaData.CreateTime >='" &
                                Replace(Format(WDATE, If(pCreateTimeFrom = "", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss")), " ", "T") & "' "
                    WSQLAPP = " AND "
                End If
                If pCreateDateTo <> "" OrElse pCreateTimeTo <> "" Then
                    If pCreateDateTo = "" OrElse Not IsDate(Trim(pCreateDateTo & " " & pCreateTimeTo)) Then
                        pOutReason = "Date To is not a proper date " & pCreateDateTo
                        GoTo nextx
                    End If
                    WDATE = CDate(Trim(pCreateDateTo & " " & pCreateTimeTo))
                    WSQL &= WSQLAPP & " MetaData.CreateTime <='" &
                                                    Replace(Format(WDATE, If(pCreateTimeTo = "", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss")), " ", "T") & "' "
                    WSQLAPP = " AND "
                End If

            ElseIf Not String.IsNullOrEmpty(pModDateFrom) OrElse Not String.IsNullOrEmpty(pModDateTo) _
                    OrElse Not String.IsNullOrEmpty(pModTimeFrom) OrElse Not String.IsNullOrEmpty(pModTimeTo) Then '<===============Update date range

                qLimit = QBOGetLimit
                If WSQL = "" Then WSQL = "SELECT * FROM JournalEntry "

                ' Update bounds follow the same rules as creation bounds, applied to
                ' MetaData.LastUpdatedTime.
                If pModDateFrom <> "" OrElse pModTimeFrom <> "" Then
                    If pModDateFrom = "" OrElse Not IsDate(Trim(pModDateFrom & " " & pModTimeFrom)) Then
                        pOutReason = "Date From is not a proper date " & pModDateFrom
                        GoTo nextx
                    End If
                    WDATE = CDate(Trim(pModDateFrom & " " & pModTimeFrom))
                    WSQL &= WSQLAPP & " MetaData.LastUpdatedTime >='" &
                                Replace(Format(WDATE, If(pModTimeFrom = "", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss")), " ", "T") & "' "
                    WSQLAPP = " AND "
                End If
                If pModDateTo <> "" OrElse pModTimeTo <> "" Then
                    If pModDateTo = "" OrElse Not IsDate(Trim(pModDateTo & " " & pModTimeTo)) Then
                        pOutReason = "Date To is not a proper date " & pModDateTo
                        GoTo nextx
                    End If
                    WDATE = CDate(Trim(pModDateTo & " " & pModTimeTo))
                    WSQL &= WSQLAPP & " MetaData.LastUpdatedTime <='" &
                                                    Replace(Format(WDATE, If(pModTimeTo = "", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss")), " ", "T") & "' "
                    WSQLAPP = " AND "
                End If

            ElseIf String.IsNullOrEmpty(pName) AndAlso String.IsNullOrEmpty(pId) AndAlso String.IsNullOrEmpty(pDocNum) AndAlso pIDAR Is Nothing Then '<===Return ALL
                ' With no criterion at all, up to 1000 entries are fetched in one query and
                ' returned at once. This skips the paging loop and leaves the ByRef outputs empty.
                WSQL = "SELECT * FROM JournalEntry   "
                If pType >= 0 Then
                    WSQL &= " WHERE PaymentType = '" & pType.ToString & "' "
                End If
                WSQL &= " MaxResults 1000 "
                userResponse1 = QueryService.ExecuteIdsQuery(WSQL) ' get all of these items
                For Each JournalEntry As Object In userResponse1
                    pRetList.Add(CType(JournalEntry, Intuit.Ipp.Data.JournalEntry))
                Next
                Return pRetList
            Else
                WSQL = "SELECT * FROM JournalEntry "
                ' The name filter is applied later, while reading results. pIDAR values are joined
                ' with commas, unchanged, into the IN list.
                bByName = Not String.IsNullOrEmpty(pName)
                If Not pIDAR Is Nothing Then
                    'Build up list of ID's.  
                    WSQLBLD = Join(pIDAR, ",")
                    'setup sql with the ID's in the where
                    WSQL &= " WHERE ID IN (" & WSQLBLD & ")"
                End If
            End If

        Catch ex As Exception
            ' An error while building the query returns Nothing rather than an empty list.
            pOutReason = "abapi JournalEntry query failed " & ex.Message
            pRetList = Nothing
            GoTo nextx
        End Try
        WSQLORG = ""
        Try

            ' Only the date, name and id-list queries get here with a limit. They receive the
            ' %start% placeholder and MaxResults, which turns the loop below into paging.
            If qLimit <> "" Then
                If bIdEntered Then
                    WSQL &= " STARTPOSITION %start% "
                End If
                WSQL &= " MaxResults " & qLimit & " "
            End If

            ' Val of an empty limit is 0, so without paging the loop runs once. With a limit of
            ' 500, pages start at 1, 501, 1001 and so on.
            I2 = Val(qLimit)
            Dim i As Integer = 0
            Do
                WSQLORG = WSQL.Replace("%start%", Format(i * I2 + 1, "0"))
                CommonStubNew.fnDebug("AB API Journal Entry Query Sub SQL=" & WSQLORG, 5, False, True, True, False, False)
                userResponse = QueryService.ExecuteIdsQuery(WSQLORG) ' get all of these items
                If userResponse Is Nothing Then
                    Exit Do
                End If
                ' A Nothing response or an empty page ends the loop.
                If userResponse.count > 0 Then
                    For Each JournalEntry As Intuit.Ipp.Data.JournalEntry In userResponse
                        ' With a name given, an entry is kept only if one of its lines has a
                        ' JournalEntryLineDetail whose entity reference name equals pName exactly.
                        ' Entries with no lines are skipped.
                        If bByName AndAlso Not If(JournalEntry.Line, New Line() {}).Any(Function(l) TryCast(l.AnyIntuitObject, JournalEntryLineDetail)?.Entity?.EntityRef?.name = pName) Then Continue For
                        pRetList.Add(CType(JournalEntry, Intuit.Ipp.Data.JournalEntry))
                        pOutRetObj = JournalEntry
                        pOutID = JournalEntry.Id
                        pOutSyncToken = JournalEntry.SyncToken
                    Next
                Else
                    Exit Do
                End If
                ' Queries without the placeholder stop after one pass. Otherwise the page counter
                ' advances, capped at 99999 pages.
                If Not WSQL.Contains("%start%") Then Exit Do
                i = i + 1
                If i > 99999 Then Exit Do
            Loop

        Catch ex As Exception
            ' The reason shows both the template SQL and the last concrete query. Entries from
            ' earlier pages are dropped because the list becomes Nothing.
            pOutReason = "abapi JournalEntry query failed " & ex.Message & " SQL=" & WSQL & "///" & WSQLORG
            pRetList = Nothing
        End Try

nextx:

        Return pRetList
    End Function
End Class
