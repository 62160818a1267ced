' Reads VendorCredit and CreditMemo records from QuickBooks Online by building a query string from
' one chosen filter and paging through the results with a QueryService on the shared theContext.
' Each function picks a single filter in priority order: id first, then document number, then date
' ranges, then no filter at all, and last a name resolved to a vendor or customer id. Ranged
' queries carry a %start% placeholder, and the fetch loop replaces it page by page until a page
' comes back empty. Every record is added to the returned list, the ByRef out values end up
' describing the last one, and problems are reported through pOutReason.
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.QueryFilter

Partial Public Class QBAPIV3Cl

    ''' <summary>
    ''' Returns the VendorCredits that match the first filter present: pId, pDocNum, transaction
    ''' dates, create dates, modified dates, none (all records, optionally by paid status) or pName
    ''' as a vendor. A validation failure returns the still empty list with pOutReason set, and an
    ''' exception returns Nothing.
    ''' </summary>
    Public Shared Function QBAPIVendorCreditQuerySub(Optional ByVal pName As String = Nothing _
        , Optional ByVal pId As String = Nothing _
        , Optional ByVal pDocNum As String = Nothing _
        , Optional ByVal pTxnDateFrom As String = Nothing _
        , Optional ByVal pTxnDateTo As String = Nothing _
        , Optional ByVal pModDateFrom As String = Nothing _
        , Optional ByVal pModTimeFrom As String = Nothing _
        , Optional ByVal pModDateTo As String = Nothing _
        , Optional ByVal pModTimeTo As String = Nothing _
        , Optional ByVal pCreateDateFrom As String = Nothing _
        , Optional ByVal pCreateTimeFrom As String = Nothing _
        , Optional ByVal pCreateDateTo As String = Nothing _
        , Optional ByVal pCreateTimeTo As String = Nothing _
        , Optional ByVal pPaidStatus As enPaidStatus = enPaidStatus.psAll _
        , Optional ByRef pOutID As String = "" _
        , Optional ByRef pOutSyncToken As String = "" _
        , Optional ByRef pOutRetObj As Intuit.Ipp.Data.VendorCredit = Nothing _
        , Optional ByRef pOutReason As String = "" _
        ) As List(Of Intuit.Ipp.Data.VendorCredit)

        Dim cnt As Integer = 0

        Dim vId As String = pId

        Dim pDate As String

        Dim sSQL As String

        Dim vRowStart As Integer
        Dim vRowCount As Integer

        Dim vRangeReques As Boolean

        Dim vLimit As String

        Dim vSQLFromDate As DateTime 'strings used in SQl conversion
        Dim vSQLToDate As DateTime 'strings used in SQL conversion, notice the 'T' between the date and time part of the string

        vSQLFromDate = Nothing
        vSQLToDate = Nothing
        sSQL = Nothing
        pDate = " WHERE "
        pOutReason = ""
        Dim vList As Generic.List(Of Intuit.Ipp.Data.VendorCredit) = New Generic.List(Of Intuit.Ipp.Data.VendorCredit)
        'default values, used when parameter is not filled in 

        vRangeReques = (pId = "" AndAlso pDocNum = "")
        ' vLimit stays empty for the id and document number filters, which keeps them as a single
        ' unpaged query. vRangeReques above is True only when neither pId nor pDocNum is given,
        ' with Nothing counting as empty.
        vLimit = ""

        fnDebug("AB API Credit Memo Query Sub Entered" _
                & " name=" & pName _
                & " Doc=" & pDocNum _
                & " id=" & pId _
                & " txndatefrom=" & pTxnDateFrom _
                & " txdateto=" & pTxnDateTo _
                & " moddatefrom" & pModDateFrom _
                & " ModTimeFrom=" & pModTimeFrom _
                & " ModDateTo=" & pModDateTo _
                & " ModTimeTo=" & pModTimeTo _
                , 5, False, True, True, False, False)

        ' The service is bound to the shared theContext directly; no context is set up here.
        Dim qboQueryService As Intuit.Ipp.QueryFilter.QueryService(Of Intuit.Ipp.Data.VendorCredit) = New Intuit.Ipp.QueryFilter.QueryService(Of Intuit.Ipp.Data.VendorCredit)(theContext)

        Dim responseEntities As Object = Nothing
        Dim objList As Object = Nothing

        Try

            If Not String.IsNullOrEmpty(pId) Then
                ' An id lookup has a fixed MaxResults and no paging, so the fetch loop runs once.
                sSQL = "SELECT * FROM VendorCredit WHERE Id = '" & pId.Replace("'", "\'") & "' MaxResults 2"

            ElseIf Not String.IsNullOrEmpty(pDocNum) Then
                ' A document number can match more than one credit, and at most two are returned.
                sSQL = "SELECT * FROM VendorCredit WHERE DocNumber = '" & pDocNum.Replace("'", "\'") & "' "
                sSQL = sSQL & " MaxResults 2"

            ElseIf Not String.IsNullOrEmpty(pTxnDateFrom) OrElse Not String.IsNullOrEmpty(pTxnDateTo) Then

                ' QBOGetLimit supplies the page size, and a non-empty page size switches on paging
                ' below.
                vLimit = QBOGetLimit

                ' sSQL starts as Nothing, which VB treats as equal to an empty string, so the base
                ' SELECT is always set here.
                If sSQL = "" Then
                    sSQL = "SELECT * FROM VendorCredit "
                End If

                If pTxnDateFrom <> "" Then
                    If Not IsDate(pTxnDateFrom) Then
                        pOutReason = "Date From is not a proper date " & pTxnDateFrom
                        GoTo GetOut
                    Else
                        ' Assigning the validated string to a DateTime relies on VB's implicit
                        ' date conversion.
                        vSQLFromDate = pTxnDateFrom
                    End If
                    ' The yyyy-MM-dd format contains no space, so the T replacement changes
                    ' nothing here. pDate switches to AND so that a second bound joins the first.
                    sSQL = sSQL & pDate & " TxnDate >='" & Replace(Format(vSQLFromDate, "yyyy-MM-dd"), " ", "T") & "' "
                    pDate = " AND "
                End If

                If pTxnDateTo <> "" Then
                    If Not IsDate(pTxnDateTo) Then
                        pOutReason = "Date To is not a proper date " & pTxnDateTo
                        GoTo GetOut
                    Else
                        vSQLToDate = pTxnDateTo
                    End If
                    sSQL = sSQL & pDate & " TxnDate <='" & Replace(Format(vSQLToDate, "yyyy-MM-dd"), " ", "T") & "' "
                    pDate = " AND "
                End If


            ElseIf Not String.IsNullOrEmpty(pCreateDateFrom) OrElse Not String.IsNullOrEmpty(pCreateDateTo) _
         OrElse Not String.IsNullOrEmpty(pCreateTimeFrom) OrElse Not String.IsNullOrEmpty(pCreateTimeTo) Then

                vLimit = QBOGetLimit

                If sSQL = "" Then
                    sSQL = "SELECT * FROM VendorCredit "
                End If

                If pCreateDateFrom <> "" Then
                    ' The create date and time are validated together, but only the date part is
                    ' formatted into the query, so the time never narrows the range. If only time
                    ' values are given, no condition is added and every VendorCredit is paged.
                    If Not IsDate(Trim(pCreateDateFrom & " " & pCreateTimeFrom)) Then
                        pOutReason = "Date From is not a proper date " & pCreateDateFrom
                        GoTo GetOut
                    Else
                        vSQLFromDate = Trim(pCreateDateFrom & " " & pCreateTimeFrom)
                    End If
                    sSQL = sSQL & pDate & " MetaData.CreateTime >='" & Replace(Format(vSQLFromDate, "yyyy-MM-dd"), " ", "T") & "' "
                    pDate = " AND "
                End If

                If pCreateDateTo <> "" Then
                    If Not IsDate(Trim(pCreateDateTo & " " & pCreateTimeTo)) Then
                        pOutReason = "Date To is not a proper date " & pCreateDateTo
                        GoTo GetOut
                    Else
                        vSQLToDate = Trim(pCreateDateTo & " " & pCreateTimeTo)
                    End If
                    sSQL = sSQL & pDate & " MetaData.CreateTime <='" & Replace(Format(vSQLToDate, "yyyy-MM-dd"), " ", "T") & "' "
                    pDate = " AND "
                End If

            ElseIf Not String.IsNullOrEmpty(pModDateFrom) OrElse Not String.IsNullOrEmpty(pModDateTo) _
               OrElse Not String.IsNullOrEmpty(pModTimeFrom) OrElse Not String.IsNullOrEmpty(pModTimeTo) Then

                vLimit = QBOGetLimit

                If sSQL = "" Then
                    sSQL = "SELECT * FROM VendorCredit "
                End If

                If pModDateFrom <> "" Then
                    ' Only the date is checked by IsDate. The combined date and time is converted
                    ' on assignment, so an unreadable time raises an error that the Catch below
                    ' turns into a Nothing result.
                    If Not IsDate(pModDateFrom) Then
                        pOutReason = "Date From is not a proper date " & pModDateFrom
                        GoTo GetOut
                    Else
                        vSQLFromDate = Trim(pModDateFrom & " " & pModTimeFrom)
                    End If
                    ' With a time, the format gives date and time separated by a space, which
                    ' becomes the T of the ISO form, as in yyyy-MM-ddTHH:mm:ss. Without a time,
                    ' only the date is sent.
                    sSQL = sSQL & pDate & " MetaData.LastUpdatedTime >='" & Replace(Format(vSQLFromDate, If(pModTimeFrom = "", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss")), " ", "T") & "' "
                    pDate = " AND "
                End If

                If pModDateTo <> "" Then
                    If Not IsDate(pModDateTo) Then
                        pOutReason = "Date To is not a proper date " & pModDateTo
                        GoTo GetOut
                    Else
                        vSQLToDate = Trim(pModDateTo & " " & pModTimeTo)
                    End If

                    sSQL = sSQL & pDate & " MetaData.LastUpdatedTime <='" & Replace(Format(vSQLToDate, If(pModTimeTo = "", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss")), " ", "T") & "' "
                    pDate = " AND "

                End If

            ElseIf aIsNil(pName) AndAlso aIsNil(pId) AndAlso aIsNil(pDocNum) Then
                sSQL = "SELECT * FROM VendorCredit "

                If pPaidStatus <> enPaidStatus.psAll Then
                    If pPaidStatus = enPaidStatus.psPaidOnly Then
                        sSQL = sSQL & pDate & " Balance = 0 "
                    ElseIf pPaidStatus = enPaidStatus.psNotPaidOnly Then
                        sSQL = sSQL & pDate & " Balance <> 0 "
                    End If
                End If
                sSQL = sSQL & " MaxResults 1000 "

            ElseIf Not String.IsNullOrEmpty(pName) Then
                ' This branch is reached only when aIsNil does not report pName as nil. The name
                ' is resolved through the vendor query, and only the first vendor's Id filters
                ' VendorRef; the vendor query's reason is kept in the not-found message.
                Dim lVendors As List(Of Vendor) = QBAPIVendorQuerySub(pName, pOutReason:=pOutReason)
                If aIsNothingOrEmpty(lVendors, "") Then
                    pOutReason = "Vendor not found " & pName & " " & pOutReason
                    GoTo GetOut
                End If
                vId = lVendors(0).Id
                sSQL = "SELECT * FROM VendorCredit WHERE VendorRef = '" & vId.Replace("'", "\'") & "' "
                vLimit = QBOGetLimit

            End If


        Catch ex As Exception
            ' An exception while building the query gives a Nothing result.
            pOutReason = "abapi VendorCredit query failed " & ex.Message
            vList = Nothing

            GoTo GetOut
        End Try

        Dim sSQLOriginal As String = ""
        'Setting pages if selected
        Try
            ' Ranged requests get a STARTPOSITION placeholder; the id and document number queries
            ' never reach here with a limit.
            If vLimit <> "" Then
                If vRangeReques Then
                    sSQL = sSQL & " STARTPOSITION %start% "
                End If
                sSQL = sSQL & " MaxResults " & vLimit & " "
            End If

            ' Val of an empty limit is 0, so unpaged queries compute a start of 1 that has no
            ' placeholder to fill.
            vRowCount = CInt(Val(vLimit))
            Dim vFound As Intuit.Ipp.Data.VendorCredit = Nothing
            vRowStart = 0

            Do While True

                ' The start is the 1-based position of the page: with a limit of 100, the pages
                ' begin at 1, 101, 201 and so on.
                sSQLOriginal = sSQL.Replace("%start%", Format(vRowStart * vRowCount + 1, "0"))
                fnDebug("AB API Vendor Credit Query Sub SQL=" & sSQLOriginal, 5, False, True, True, False, False)
                responseEntities = qboQueryService.ExecuteIdsQuery(sSQLOriginal)

                ' responseEntities is declared as Object, so count and the enumeration are late
                ' bound.
                If Not responseEntities Is Nothing AndAlso responseEntities.count > 0 Then
                    For Each vFound In responseEntities

                        vList.Add(vFound)
                        ' These out values are overwritten for each record and end up holding the
                        ' last one returned.
                        pOutRetObj = vFound
                        pOutID = vFound.Id
                        pOutSyncToken = vFound.SyncToken

                    Next
                Else
                    Exit Do
                End If

                ' Queries without the placeholder fetch one page only.
                If Not sSQL.Contains("%start%") Then Exit Do

                vRowStart += 1
                ' The page counter is capped at 99999, so the loop ends even if pages never come
                ' back empty.
                If vRowStart > 99999 Then
                    Exit Do
                End If

            Loop

        Catch ex As Exception

            ' Any failure while fetching discards the records gathered so far and reports both the
            ' template and the last expanded query.
            pOutReason = "abapi VendorCredit query failed " & ex.Message & " SQL=" & sSQL & "//" & sSQLOriginal
            vList = Nothing

        End Try
' Validation jumps land here with an empty list; sSQLOriginal is reused only to log the count.
GetOut:
        sSQLOriginal = " none "
        If Not vList Is Nothing Then sSQLOriginal = vList.Count
        fnDebug("AB API Vendor Credit Query Sub Exit " & sSQLOriginal & " Range=" & vRangeReques, 5, False, True, True, False, False)
        Return vList

    End Function

    ''' <summary>
    ''' Returns the CreditMemos that match the first filter present: pId, pDocNum, transaction
    ''' dates, modified dates, none, or else pIDAR or a customer name. pOpenStr then adds a balance
    ''' condition to any of these, and runtime errors go to ErrHandler instead of a Try block.
    ''' </summary>
    Public Shared Function QBAPICreditMemoQuerySub(Optional ByVal pName As String = Nothing _
                , Optional ByVal pId As String = Nothing _
                , Optional ByVal pDocNum As String = Nothing _
                , Optional ByVal pTxnDateFrom As String = Nothing _
                , Optional ByVal pTxnDateTo As String = Nothing _
                , Optional ByVal pModDateFrom As String = Nothing _
                , Optional ByVal pModTimeFrom As String = Nothing _
                , Optional ByVal pModDateTo As String = Nothing _
                , Optional ByVal pModTimeTo As String = Nothing _
                , Optional ByVal pCreateTimeFrom As String = Nothing _
                , Optional ByVal pCreateDateTo As String = Nothing _
                , Optional ByVal pCreateTimeTo As String = Nothing _
                , Optional ByVal pIDAR() As String = Nothing _
                , Optional ByRef pOutID As String = "" _
                , Optional ByRef pOutSyncToken As String = "" _
                , Optional ByRef pOutRetObj As Intuit.Ipp.Data.CreditMemo = Nothing _
                , Optional ByVal pOpenStr As String = "" _
                , Optional ByRef pOutReason As String = "" _
                ) As List(Of Intuit.Ipp.Data.CreditMemo)  'Work/Example purposes only

        Dim vId As String = pId
        Dim vResumeMode As Long
        Dim vRowStart As Integer
        Dim vRowCount As Integer
        Dim vRangeReques As Boolean
        Dim vLimit As String
        Dim sSQL As String = Nothing
        Dim vText As String = Nothing
        Dim pDate As String
        Dim vSQLFromDate As DateTime 'strings used in SQl conversion
        Dim vSQLToDate As DateTime 'strings used in SQL conversion, notice the 'T' between the date and time part of the string

        ' Unlike the vendor credit query, the out values are reset first, so they stay empty when
        ' nothing is found.
        pOutReason = ""
        pOutID = ""
        pOutSyncToken = ""
        pOutRetObj = Nothing
        Dim vList As Generic.List(Of Intuit.Ipp.Data.CreditMemo) = New Generic.List(Of Intuit.Ipp.Data.CreditMemo)
        'default values, used when parameter is not filled in 
        vLimit = ""

        'Do the following queries:
        'Individual CreditMemo query
        'DocNum   CreditMemo query
        'Basic CreditMemo Query (date order), starts on a day


        Dim qboQueryService As Intuit.Ipp.QueryFilter.QueryService(Of Intuit.Ipp.Data.CreditMemo) = New Intuit.Ipp.QueryFilter.QueryService(Of Intuit.Ipp.Data.CreditMemo)(theContext)

        pDate = " WHERE "
        Dim EntitiesResponseEntities As Object = Nothing
        Dim responseEntities As Object = Nothing
        ' From here on, any runtime error jumps to ErrHandler.
        On Error GoTo ErrHandler
        fnDebug("AB API Credit Memo Query Sub Entered" _
                & " name=" & pName _
                & " Doc=" & pDocNum _
                & " id=" & pId _
                & " txndatefrom=" & pTxnDateFrom _
                & " txdateto=" & pTxnDateTo _
                & " moddatefrom" & pModDateFrom _
                & " ModTimeFrom=" & pModTimeFrom _
                & " ModDateTo=" & pModDateTo _
                & " ModTimeTo=" & pModTimeTo _
                , 5, False, True, True, False, False)

        ' Only id and document number lookups are unranged; every other filter may page.
        If pId <> "" OrElse pDocNum <> "" Then
            vRangeReques = False
        Else
            vRangeReques = True
        End If
        If Not String.IsNullOrEmpty(pId) Then

            sSQL = "SELECT * FROM CreditMemo WHERE Id = '" & pId.Replace("'", "\'") & "' "
            ' pDate moves to AND so that a pOpenStr balance condition joins the id condition.
            pDate = " AND "
            ' vLimit is set but the request is unranged, so MaxResults is appended without
            ' STARTPOSITION and the loop runs once.
            vLimit = "2"

        ElseIf Not String.IsNullOrEmpty(pDocNum) Then

            sSQL = "SELECT * FROM CreditMemo WHERE DocNumber = '" & pDocNum.Replace("'", "\'") & "' "
            pDate = " AND "
            ' Up to 1000 credit memos sharing a document number come back in one unpaged query.
            vLimit = "1000"


        ElseIf Not String.IsNullOrEmpty(pTxnDateFrom) OrElse Not String.IsNullOrEmpty(pTxnDateTo) Then

            ' The transaction and modified date branches follow the same rules as in the vendor
            ' credit query, with QBOGetLimit setting the page size.
            vLimit = QBOGetLimit

            If sSQL = "" Then
                sSQL = "SELECT * FROM CreditMemo "
            End If
            If pTxnDateFrom <> "" Then
                If Not IsDate(pTxnDateFrom) Then
                    pOutReason = "Date From is not a proper date " & pTxnDateFrom
                    GoTo GetOut
                Else
                    vSQLFromDate = pTxnDateFrom
                End If
                sSQL = sSQL & pDate & " TxnDate >='" & Replace(Format(vSQLFromDate, "yyyy-MM-dd"), " ", "T") & "' "
                pDate = " AND "
            End If
            If pTxnDateTo <> "" Then
                If Not IsDate(pTxnDateTo) Then
                    pOutReason = "Date To is not a proper date " & pTxnDateTo
                    GoTo GetOut
                Else
                    vSQLToDate = pTxnDateTo
                End If
                sSQL = sSQL & pDate & " TxnDate <='" & Replace(Format(vSQLToDate, "yyyy-MM-dd"), " ", "T") & "' "
                pDate = " AND "
            End If

        ElseIf Not String.IsNullOrEmpty(pModDateFrom) OrElse Not String.IsNullOrEmpty(pModDateTo) _
           OrElse Not String.IsNullOrEmpty(pModTimeFrom) OrElse Not String.IsNullOrEmpty(pModTimeTo) Then

            vLimit = QBOGetLimit

            If sSQL = "" Then
                sSQL = "SELECT * FROM CreditMemo "
            End If
            If pModDateFrom <> "" Then
                If Not IsDate(pModDateFrom) Then
                    pOutReason = "Date From is not a proper date " & pModDateFrom
                    GoTo GetOut
                Else
                    ' As in the vendor credit query, IsDate checks only the date; an unreadable
                    ' time fails the conversion and goes to ErrHandler.
                    vSQLFromDate = Trim(pModDateFrom & " " & pModTimeFrom)
                End If
                sSQL = sSQL & pDate & " MetaData.LastUpdatedTime >='" & Replace(Format(vSQLFromDate, If(pModTimeFrom = "", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss")), " ", "T") & "' "
                pDate = " AND "
            End If
            If pModDateTo <> "" Then
                If Not IsDate(pModDateTo) Then
                    pOutReason = "Date To is not a proper date " & pModDateTo
                    GoTo GetOut
                Else
                    vSQLToDate = Trim(pModDateTo & " " & pModTimeTo)
                End If
                sSQL = sSQL & pDate & " MetaData.LastUpdatedTime <='" & Replace(Format(vSQLToDate, If(pModTimeTo = "", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss")), " ", "T") & "' "
                pDate = " AND "
            End If

        ElseIf String.IsNullOrEmpty(pName) AndAlso String.IsNullOrEmpty(pId) AndAlso String.IsNullOrEmpty(pDocNum) Then

            ' This branch is reached when no filter at all is set. In a web app the list comes
            ' from RestHelper.getCreditMemoList instead and is returned straight away, without
            ' paging, pOpenStr or the exit log.
            If ThisIsAWebApp Then
                sSQL = "SELECT * FROM CreditMemo  MaxResults 1000"
                EntitiesResponseEntities = qboQueryService.ExecuteIdsQuery(sSQL)
                vList = RestHelper.getCreditMemoList(GetMyRestProfile())
                Return vList
            End If

            ' Otherwise every credit memo is read in pages of 1000. pDate is still WHERE, so
            ' pOpenStr can add the first condition.
            sSQL = "SELECT * FROM CreditMemo "
            vLimit = "1000"

        Else

            ' This branch is reached when only pName or pIDAR is set, and pIDAR takes precedence.
            ' Its values are joined unquoted, so {"5","9"} becomes ID IN (5,9), and with no limit
            ' this is a single unpaged query.
            sSQL = "SELECT * FROM CreditMemo "
            If Not pIDAR Is Nothing Then
                vText = Join(pIDAR, ",")
                sSQL = sSQL & " WHERE ID IN (" & vText & ")"
                pDate = " AND "
            ElseIf Not String.IsNullOrEmpty(pName) Then
                ' The customer query reports its id through pOutId; an empty id means no customer
                ' matched.
                QBAPICustomerQuerySub(pName, pOutId:=vId)
                If vId = "" Then
                    pOutReason = "Customer not found " & pName
                    GoTo GetOut
                End If
                ' The credit memos are then filtered by that customer's id and paged.
                sSQL = sSQL & " WHERE CustomerRef = '" & vId.Replace("'", "\'") & "' "
                pDate = " AND "
                vLimit = QBOGetLimit
            End If
        End If

        If pOpenStr <> "" Then
            '12/13/2011 added contition to Accounts receiveable
            pOpenStr = pOpenStr.ToUpper
            ' Uppercasing makes the prefix test case-insensitive: yes, true or 1 select a zero
            ' balance, and any other text selects a nonzero balance.
            B = (pOpenStr.StartsWith("T") OrElse pOpenStr.StartsWith("Y") OrElse pOpenStr.StartsWith("1"))
            If B = True Then
                sSQL = sSQL & pDate & " Balance = '0' "
            Else
                sSQL = sSQL & pDate & " Balance <> '0' "
            End If
        End If

        Dim SQL_OriginalParameterized As String = ""
        'Setting pages if selected
        If vLimit <> "" Then
            If vRangeReques Then
                sSQL = sSQL & " STARTPOSITION %start% "
            End If
            sSQL = sSQL & " MaxResults " & vLimit & " "
        End If

        ' Val of an empty vLimit is 0. It matters only when %start% is present, and in that case
        ' vLimit is set.
        vRowCount = CInt(Val(vLimit))

        Dim CreditMemo As Intuit.Ipp.Data.CreditMemo
        CreditMemo = Nothing

        vRowStart = 0
        While True
            ' The start position is vRowStart × vRowCount + 1, so with a page size of 500 the
            ' pages begin at 1, 501, 1001.
            SQL_OriginalParameterized = sSQL.Replace("%start%", Format(vRowStart * vRowCount + 1, "0"))
            fnDebug("AB API Credit Memo Query Sub SQL=" & SQL_OriginalParameterized, 5, False, True, True, False, False)

            EntitiesResponseEntities = qboQueryService.ExecuteIdsQuery(SQL_OriginalParameterized)

            If Not EntitiesResponseEntities Is Nothing AndAlso EntitiesResponseEntities.count > 0 Then
                For Each CreditMemo In EntitiesResponseEntities

                    vList.Add(CreditMemo)
                    ' These out values are overwritten for each record and end up holding the last
                    ' one returned.
                    pOutRetObj = CreditMemo
                    pOutID = CreditMemo.Id
                    pOutSyncToken = CreditMemo.SyncToken
                Next
            Else
                Exit While
            End If 'were all records retrived

            ' Queries without the placeholder stop after the first page.
            If sSQL.Contains("%start%") = False Then
                Exit While
            End If

            vRowStart = vRowStart + 1
            ' The page counter is capped at 99999, so the loop ends even if pages never come back
            ' empty.
            If vRowStart > 99999 Then
                Exit While
            End If

        End While

' Validation failures jump here with an empty list and pOutReason set.
GetOut:
        vText = " count=none "
        If Not vList Is Nothing Then vText = " count=" & vList.Count
        fnDebug("AB API Credit Memo Query Sub Exit " & vText & " Range=" & vRangeReques, 5, False, True, True, False, False)
        Return vList

ErrHandler:
        ' Ern and Erd take the error number and description for the reason text, which also
        ' carries both the template and the expanded query.
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "AB API Credit Memo Query Sub Err=" & Ern & " " & Erd & " SQL=" & sSQL & "///" & SQL_OriginalParameterized
        ' When MyTesting is set, Stop breaks into the debugger so vResumeMode can be changed: 0
        ' retries the failing line, 1 returns the list, 2 continues with the next line and any
        ' other value goes to GetOut. Otherwise execution reaches End Function and the caller gets
        ' Nothing.
        If MyTesting Then
            vResumeMode = 0
            Stop
            If vResumeMode = 0 Then
                Resume
            End If
            If vResumeMode = 1 Then
                Return vList
            End If
            If vResumeMode = 2 Then
                Resume Next
            End If
            Resume GetOut
        End If
    End Function

End Class
