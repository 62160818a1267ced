' Builds query-language strings for the BillPayment and Purchase entities from optional filter
' arguments, runs them through the Intuit SDK QueryService on the class-level theContext, and
' returns the matching records as a list. Each query method also reports the last record it kept
' (object, Id, SyncToken) through ByRef outputs, and reports any failure text through pOutReason.
' Every caller-supplied text value placed inside quotes goes through QboEscape, and QboQuotedList
' uses QboEscape to build the IN lists. The bill payment query can also copy its results into a
' caller-owned Collection and resolve a bank account name to an id before filtering.
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.Core

Imports System
Imports System.Web


Partial Public Class QBAPIV3Cl 'V3

    ' *******************************************************************************************************************************
    ' START OF BillPayment AND Purchase Payment QUERY SUBS
    '  - QBOAPIBillPaymentQuerySub           Query BillPayment and Purchase Payments

    ' *******************************************************************************************************************************
    '  - QBOAPIBillPaymentQuerySub   QbxmlOps.IPPBill        Query BillPayment / Purchase
    Public Overloads Shared Function QBAPIBillPaymentQuerySub(Optional ByVal pName As String = "", _
                                                  Optional ByVal pId As String = "", _
                                                  Optional ByVal pDocNum As String = "", _
                                                  Optional ByVal pDocNumFrom As String = "", _
                                                  Optional ByVal pDocNumTo As String = "", _
                                                  Optional ByVal pType As PaymentTypeEnum = CType(-3, PaymentTypeEnum), _
                                                  Optional ByVal pDateFromStr As String = "", _
                                                  Optional ByVal pDateToStr As String = "", _
                                                  Optional ByVal pDateTimeLastUpdatedFromStr As String = "", _
                                                  Optional ByVal pDateTimeLastUpdatedToStr As String = "", _
                                                  Optional ByVal pDateTimeCreatedFromStr As String = "", _
                                                  Optional ByVal pDateTimeCreatedToStr As String = "", _
                                                  Optional pIDAR() As String = Nothing, _
                                                  Optional ByRef pOutID As String = "", _
                                                  Optional ByRef pOutSyncToken As String = "", _
                                                  Optional ByRef pOutRetObj As BillPayment = Nothing, _
                                                  Optional ByVal pBankAccnt As String = "", _
                                                  Optional ByRef pOutInBankAccntId As String = "", _
                                                  Optional ByVal pDoCollection As Boolean = False, _
                                                  Optional ByVal pClearCollection As Boolean = False, _
                                                  Optional ByRef pCollection As Collection = Nothing, _
                                                  Optional ByVal pStartPosition As Integer = -4, _
                                                  Optional ByVal pMaxResults As String = QBOGetLimit, _
                                                  Optional ByRef pOutReason As String = "") As List(Of BillPayment)


        ' ************************************************************************************************************
        ' Note:-
        'If a date range is specified with both ReceivedDateFrom and ReceivedDateTo, ReceivedDateTo must be greater 
        'than or equal to ReceivedDateFrom. If both are supplied and this is not the case, the application should 
        'return a 400 Bad Request error.
        ' ************************************************************************************************************

        Dim myBillPayment As BillPayment
        Dim resultsCNT As Integer
        Dim tmpMaxResults As String
        Dim tmpStartPosition As Integer ' offset counter
        Dim sql As String = Nothing

        Dim tmpI As Integer
        Dim tmpSql As String

        Dim usePaymentSortNumber As Integer
        Dim useDocNum As Integer
        Dim useDocNumMatch As Integer

        Dim iColCnt As Integer
        Dim tmpHndlr As String = Nothing


        Dim DateFromData As Date
        Dim DateToData As Date
        Dim tmpDt As Date
        Dim tmpDtFrom As Date
        Dim tmpDtTo As Date
        Dim tmpTxt As String

        Dim cntrA As Integer
        Dim cntrB As Integer

        Dim iBillPayAccnt As Account

        ' The ByRef outputs are cleared first, so a caller that reuses its variables never sees
        ' values left from an earlier call when this one returns early.
        pOutReason = ""
        pOutID = ""
        pOutSyncToken = ""
        pOutRetObj = Nothing
        ' On a validation failure this stays an empty list, but after an exception it becomes
        ' Nothing, so callers must check pOutReason as well as the returned list.
        Dim hReturn As New List(Of BillPayment)

        ' The query runs against the shared theContext, so the connection and company it points to
        ' must be set up before this is called.
        Dim qboService1 As New QueryService(Of BillPayment)(theContext)

        ' Each filter appends concatFlag and then sets it to " AND ", so the first clause added
        ' opens the WHERE and every later one is joined with AND.
        Dim concatFlag As String = " WHERE "

        Dim head As Object = Nothing
        Dim accnt As Object = Nothing

        ' Paging always starts at position 1, because pStartPosition is never read.
        tmpMaxResults = pMaxResults
        tmpStartPosition = 1
        tmpSql = ""

        ' Logs every input filter on entry, including the bank id passed in, which helps trace
        ' which branch below produced the SQL.
        CommonStubNew.fnDebug("AB API Bill Payment Check Query Sub Entry" & _
                              " Name=" & pName & " Bank=" & pBankAccnt & " BankId=" & pOutInBankAccntId & "" & _
                              " Docno=" & pDocNum & " DocNo From=" & pDocNumFrom & " DocnoTo=" & pDocNumTo & _
                              " From Txn Date=" & pDateFromStr & " ToTxnDate=" & pDateToStr & _
                              " pDateTimeLastUpdatedFromStr=" & pDateTimeLastUpdatedFromStr & _
                              " pDateTimeLastUpdatedToStr=" & pDateTimeLastUpdatedToStr & _
                              " pDateTimeCreatedFromStr=" & pDateTimeCreatedFromStr & _
                              " pDateTimeCreatedToStr=" & pDateTimeCreatedToStr & "", 5, False, True, True, False, False)


        ' pType is replaced with a negative value here, so the pType >= 0 checks below add no type
        ' clause, whatever the caller passed.
        pType = CType(-9, PaymentTypeEnum)

        ' A fresh Collection is made when none is supplied or a clear is requested; otherwise new
        ' records are appended to the caller's existing one.
        If pCollection Is Nothing OrElse pClearCollection = True Then pCollection = New Collection

        Try
            'As written, either a docName (DocNum) and PayType parameter is matched exactly, OR 
            '            the full set of them (type check or not) is returned in a range, lesser orequal to greator orequal
            '           In any case date filtering is permissible
            '                  
            '       If a date range is specified with both ReceivedDateFrom and ReceivedDateTo, 
            '        ReceivedDateTo must be greater than or equal to ReceivedDateFrom.

            sql = "SELECT * FROM BillPayment "

            ' Filters are chosen by precedence: Id, then exact DocNumber, then DocNumber range,
            ' and only in the last branch the name/ID-list, date and bank filters.
            If pId <> "" Then ' look for scalar
                sql = "SELECT * FROM BillPayment WHERE Id = '" & QboEscape(pId) & "' "
                ' An Id lookup asks for at most 2 rows, which yields a single page starting at 1
                ' in the loop below.
                tmpMaxResults = "2"
                concatFlag = " AND "
            ElseIf pDocNum <> "" Then
                sql = "SELECT * FROM BillPayment WHERE DocNumber = '" & QboEscape(pDocNum) & "' "
                concatFlag = " AND "
                If pType >= 0 Then sql &= " PayType = '" & pType.ToString & "' "
                tmpMaxResults = QBOGetLimit


            ElseIf pDocNumFrom <> "" OrElse pDocNumTo <> "" Then
                ' Each bound is applied on its own, so supplying only From or only To gives an
                ' open-ended range.
                If pDocNumFrom <> "" Then
                    sql &= concatFlag & " DocNumber >= '" & QboEscape(pDocNumFrom) & "' "
                    concatFlag = " AND "
                End If
                If pDocNumTo <> "" Then
                    sql &= concatFlag & " DocNumber <= '" & QboEscape(pDocNumTo) & "' "
                    concatFlag = " AND "
                End If
            Else
                If pDateTimeLastUpdatedFromStr <> "" OrElse pDateTimeLastUpdatedToStr <> "" Then
                    cntrA = cntrA
                End If

                ' In this branch pId and pDocNum are already empty, so this depends only on pName:
                ' no name means all bill payments, while a name with pIDAR restricts to those IDs,
                ' and a name without pIDAR adds nothing here.
                If pName = "" AndAlso pId = "" AndAlso pDocNum = "" Then ' if none, check type

                    sql = "SELECT * FROM BillPayment   "

                    If pType >= 0 Then
                        sql &= " WHERE PaymentType = '" & pType.ToString & "' "
                        concatFlag = " AND "
                    End If
                ElseIf pIDAR IsNot Nothing Then
                    ' For example {"7","9"} produces WHERE ID IN ('7','9').
                    tmpHndlr = QboQuotedList(pIDAR)
                    sql &= " WHERE ID IN (" & tmpHndlr & ")"
                    concatFlag = " AND "
                End If

                ' Each date is parsed into the shared CommonStubNew.DT1 field, and a string that
                ' cannot be parsed stops the query with a reason and an empty list.
                If pDateFromStr <> "" Then
                    If Not DateTime.TryParse(pDateFromStr, CommonStubNew.DT1) Then
                        pOutReason = "Invalid Txn from date " & pDateFromStr
                        GoTo exitingit
                    End If

                    ' The transaction date is sent as yyyy-MM-dd, so any time part of the input is
                    ' dropped.
                    sql &= concatFlag & "TxnDate >=  '" & Format(CommonStubNew.DT1, "yyyy-MM-dd") & "' "
                    concatFlag = " AND "
                End If

                If pDateToStr <> "" Then
                    If Not DateTime.TryParse(pDateToStr, CommonStubNew.DT1) Then
                        pOutReason = "Invalid Txn To date " & pDateToStr
                        GoTo exitingit
                    End If
                    sql &= concatFlag & "TxnDate <=  '" & Format(CommonStubNew.DT1, "yyyy-MM-dd") & "' "
                    concatFlag = " AND "
                End If


                ' LastUpdated bounds use the same parse-and-fail rule, but unlike the TxnDate
                ' bounds they can keep the time of day.
                If pDateTimeLastUpdatedFromStr <> "" Then
                    If Not DateTime.TryParse(pDateTimeLastUpdatedFromStr, CommonStubNew.DT1) Then
                        pOutReason = "Invalid Txn from date " & pDateTimeLastUpdatedFromStr
                        GoTo exitingit
                    End If

                    ' Input longer than 10 characters, which is longer than a bare yyyy-MM-dd, is
                    ' sent with its time as yyyy-MM-ddTHH:mm:ss; shorter input is sent as a date
                    ' only.
                    sql &= concatFlag & "MetaData.LastUpdatedTime >=  '" & Format(CommonStubNew.DT1, If(pDateTimeLastUpdatedFromStr.Length > 10, "yyyy-MM-dd'T'HH:mm:ss", "yyyy-MM-dd")) & "' "
                    concatFlag = " AND "
                End If

                If pDateTimeLastUpdatedToStr <> "" Then
                    If Not DateTime.TryParse(pDateTimeLastUpdatedToStr, CommonStubNew.DT1) Then
                        pOutReason = "Invalid LastUpdate To date " & pDateTimeLastUpdatedToStr
                        GoTo exitingit
                    End If
                    sql &= concatFlag & "MetaData.LastUpdatedTime <=  '" & Format(CommonStubNew.DT1, If(pDateTimeLastUpdatedToStr.Length > 10, "yyyy-MM-dd'T'HH:mm:ss", "yyyy-MM-dd")) & "' "
                    concatFlag = " AND "
                End If

                ' A known bank account id is used directly; otherwise the account name is looked
                ' up first.
                If pBankAccnt <> "" OrElse pOutInBankAccntId <> "" Then
                    If pOutInBankAccntId = "" Then
                        ' GetAccountNdx fills pOutInBankAccntId through ByRef, and a negative
                        ' return means no match, so the caller can pass the resolved id back next
                        ' time and skip the lookup.
                        cntrA = GetAccountNdx(pBankAccnt, False, "", True, "", CType(-3, AccountTypeEnum), True, CType(0, AccountTypeEnum), True, pOutInBankAccntId, tmpHndlr, iBillPayAccnt, "true", pOutReason)
                        If cntrA < 0 Then
                            pOutReason = "Bank Account not found " & pBankAccnt
                            GoTo exitingit
                        End If
                    End If
                    ' The filter always uses the id, never the name, which is why the name must be
                    ' resolved first.
                    sql &= concatFlag & "BankAccountRef =  '" & QboEscape(pOutInBankAccntId) & "' "
                    concatFlag = " AND "
                End If
            End If

            ' An empty page size sends the query with no paging clause.
            If tmpMaxResults = "" Then
                ' if empty, get all
            Else
                ' The placeholders are filled inside the loop below for each page.
                sql &= " STARTPOSITION %start% MaxResults %max% "
            End If

        Catch ex As Exception
            ' An exception while building the SQL skips execution entirely and returns Nothing.
            pOutReason = "abapi BillPayment query failed " & ex.Message
            hReturn = Nothing
            GoTo exitingit
        End Try

        Try
            ' The loop runs from 1 to 1 + max - 1 in steps of max; with max "1000" it runs once at
            ' position 1, and with max "2" it also runs once, so a single page is fetched.
            For cntrA = 1 To tmpStartPosition + Val(tmpMaxResults) - 1 Step Val(tmpMaxResults)
                ' For the first pass with max "1000", this produces STARTPOSITION 1 MaxResults
                ' 1000.
                tmpSql = Replace(Replace(sql, "%max%", tmpMaxResults), "%start%", cntrA)

                accnt = qboService1.ExecuteIdsQuery(tmpSql)
                head = accnt
                tmpTxt = ""
                ' Result sets that the helper reports as nothing or empty are skipped, so an empty
                ' reply adds no records.
                If Not CommonStubNew.aIsNothingOrEmpty(head, tmpTxt) Then
                    For Each myBillPayment In accnt
                        ' cntrB counts every item returned, including Nothing entries, and only
                        ' feeds the exit log.
                        cntrB += 1
                        If Not myBillPayment Is Nothing Then
                            hReturn.Add(myBillPayment) ' just add it
                            ' The ByRef outputs are overwritten for each record, so after the loop
                            ' they describe the last non-null record returned.
                            pOutRetObj = myBillPayment
                            pOutID = myBillPayment.Id
                            pOutSyncToken = myBillPayment.SyncToken ' note - null for unretrieved, populated for re-reads

                            ' Records go into the collection only when pDoCollection is set, and
                            ' the returned list is filled either way.
                            If pDoCollection Then pCollection.Add(myBillPayment)
                        End If
                    Next
                End If
                CommonStubNew.fnDebug("AB API Bill Payment Query Sub - Loop 1 Start=" & cntrA & " Max=" & tmpMaxResults & " Sql=" & tmpSql, 5, False, True, True, False, False)
            Next

        Catch ex As Exception
            pOutReason = "abapi BillPayment query failed " & ex.Message & " SQL=" & tmpSql
            hReturn = Nothing
        End Try

' Both the validation failures and the build exception jump here, so the exit log is written on
' every path.
exitingit:
        ' The log shows records seen, collection size and list size, and it omits the list size
        ' when the list is Nothing after an exception.
        tmpHndlr = " TotBpCnt=" & cntrB
        If Not pCollection Is Nothing Then tmpHndlr &= " ColCnt=" & pCollection.Count
        If Not hReturn Is Nothing Then tmpHndlr &= " FunCnt=" & hReturn.Count
        CommonStubNew.fnDebug("AB API Bill Payment Query Sub Exit " & tmpHndlr, 5, False, True, True, False, False)


        Return hReturn

    End Function

    ''' <summary>
    ''' Queries Purchase records by Id, or by DocNumber with an optional payment type, or lists all
    ''' Purchases when no filters are given. Strings default to Nothing, and VB's &lt;&gt; "" treats
    ''' Nothing as empty, so unset arguments behave like blank ones. The no-filter path returns up
    ''' to 1000 records straight away without setting the ByRef outputs. The Id and DocNumber paths
    ''' return a list holding at most the first matching record and copy that record's object, Id
    ''' and SyncToken to the outputs.
    ''' </summary>
    Public Overloads Shared Function QBAPIPurchaseQuerySub(Optional ByVal pName As String = Nothing, _
                                                        Optional ByVal pId As String = Nothing, _
                                                         Optional ByVal pDocNum As String = Nothing, _
                                                         Optional ByVal pType As PaymentTypeEnum = CType(-3, PaymentTypeEnum), _
                                                         Optional ByVal pTxnDateFrom As String = Nothing, _
                                                        Optional ByVal pTxnDateTo As String = Nothing, _
                                                        Optional ByVal pLastUpdatedDateFrom As String = Nothing, _
                                                        Optional ByVal pLastUpdatedTimeFrom As String = Nothing, _
                                                        Optional ByVal pLastUpdatedDateTo As String = Nothing, _
                                                        Optional ByVal pLastUpdatedTimeTo As String = Nothing, _
                                                        Optional pIDAR() As String = Nothing, _
                                                          Optional ByRef pOutID As String = "", _
                                                          Optional ByRef pOutSyncToken As String = "", _
                                                          Optional ByRef pOutRetObj As Purchase = Nothing, _
                                                          Optional ByVal pBankAccnt As String = "", _
                                                          Optional ByRef pOutInBankAccntId As String = "", _
                                                          Optional ByRef pOutReason As String = "") As List(Of Purchase)


        ' ************************************************************************************************************
        ' Note:-
        'If a date range is specified with both ReceivedDateFrom and ReceivedDateTo, ReceivedDateTo must be greater 
        'than or equal to ReceivedDateFrom. If both are supplied and this is not the case, the application should 
        'return a 400 Bad Request error.
        ' ************************************************************************************************************

        Dim myPurchase As Purchase
        Dim sql As String = Nothing

        Dim tmpI As Integer
        Dim tmpSql As String

        Dim usePaymentSortNumber As Integer
        Dim useDocNum As Integer
        Dim useDocNumMatch As Integer

        Dim iColCnt As Integer
        Dim tmpHndlr As String = Nothing

        Dim tmpDt As Date
        Dim tmpDtFrom As Date
        Dim tmpDtTo As Date
        Dim tmpTxt As String

        Dim cntrA As Integer ' possibility local
        Dim cntrB As Integer

        pOutReason = ""
        pOutID = ""
        pOutSyncToken = ""
        pOutRetObj = Nothing
        Dim hReturn As New List(Of Purchase)

        Dim qboService1 As New QueryService(Of Purchase)(theContext)

        Dim results = Nothing
        Dim articles = Nothing
        Dim result As Object = Nothing
        Dim head As Object = Nothing

        Try
            If pId <> "" Then
                sql = "SELECT * FROM Purchase WHERE Id = '" & QboEscape(pId) & "' MaxResults 2"

            ElseIf pDocNum <> "" Then
                sql = "SELECT * FROM Purchase WHERE DocNumber = '" & QboEscape(pDocNum) & "' "
                If pType >= 0 Then sql &= " AND PaymentType = '" & pType.ToString & "' "
                ' Asks for up to 1000 DocNumber matches, but only the first one is kept below.
                sql &= "  MaxResults 1000 "


            ElseIf pTxnDateFrom = "" Then
                ' Any date or time filter jumps past the unfiltered listing, so that listing runs
                ' only when every date argument is blank.
                If pTxnDateTo <> "" Then GoTo p15
                If pLastUpdatedDateFrom = "" Then
                    If pLastUpdatedDateTo <> "" Then GoTo p15
                    If pLastUpdatedTimeFrom <> "" Then GoTo p15
                    If pLastUpdatedTimeTo <> "" Then GoTo p15

                    If pName = "" AndAlso pId = "" AndAlso pDocNum = "" Then ' if none, check type

                        sql = "SELECT * FROM Purchase   "

                        If pType >= 0 Then
                            sql &= " WHERE PaymentType = '" & pType.ToString & "' "
                        End If
                        sql &= " MaxResults 1000 "
                        ' Runs the unfiltered query here and returns at once, skipping the
                        ' single-record handling and the ByRef outputs.
                        results = qboService1.ExecuteIdsQuery(sql)
                        For Each result In results
                            hReturn.Add(result)
                        Next
                        Return hReturn
                    ElseIf pIDAR IsNot Nothing Then
                        tmpHndlr = QboQuotedList(pIDAR)
                        sql &= " WHERE ID IN (" & tmpHndlr & ")"
                    End If
                End If
            End If
p15:

            If pBankAccnt = "" AndAlso pOutInBankAccntId <> "" Then
            End If

        Catch ex As Exception
            pOutReason = "abapi Purchase query failed " & ex.Message
            hReturn = Nothing
            GoTo exitingit
        End Try

        Try
            ' FirstOrDefault keeps only the first row, and when nothing matches it gives Nothing,
            ' which leaves the list empty and the outputs cleared.
            myPurchase = qboService1.ExecuteIdsQuery(sql).FirstOrDefault

            If Not myPurchase Is Nothing Then
                hReturn.Add(myPurchase)

                pOutRetObj = myPurchase
                pOutID = myPurchase.Id
                pOutSyncToken = myPurchase.SyncToken ' note - null for unretrieved, populated for re-reads
            End If

            GoTo listhandler
        Catch ex As Exception
            pOutReason = "abapi Purchase query failed " & ex.Message & " SQL=" & sql
            hReturn = Nothing
        End Try

' Success and failure both end here; after an exception the returned value is Nothing and
' pOutReason holds the message and SQL.
exitingit:
listhandler:
        Return hReturn

    End Function

    ''' <summary>
    ''' Backslashes are doubled before quotes are escaped; in the other order, the backslash added
    ''' for a quote would be doubled as well. For example a'b becomes a\'b and a\b becomes a\\b.
    ''' </summary>
    Private Shared Function QboEscape(ByVal pValue As String) As String
        Return Replace(Replace(pValue, "\", "\\"), "'", "\'")
    End Function

    ''' <summary>
    ''' Quotes and escapes each value, then joins them with commas: {"1","2"} gives '1','2', and an
    ''' empty array gives an empty string.
    ''' </summary>
    Private Shared Function QboQuotedList(ByVal pValues() As String) As String
        Dim quoted(pValues.Length - 1) As String
        For i As Integer = 0 To pValues.Length - 1
            quoted(i) = "'" & QboEscape(pValues(i)) & "'"
        Next
        Return Join(quoted, ",")
    End Function
End Class
