' Builds a QuickBooks Online query statement for Bill entities from the single filter group the
' caller supplies, runs it through the IPP QueryService, and returns the matching bills as a list.
' QBAPIBillQuerySub takes the first non-empty filter in a fixed order: Id, Id array, DocNumber,
' transaction dates, creation dates, modification dates, vendor name, then paid status. It appends
' a page size and, when paging applies, repeats the query with a rising STARTPOSITION until a page
' comes back empty. Failures come back through pOutReason, and an exception leaves the returned
' list as Nothing. QBAPIBillQuerySubOld builds similar statements but runs them over a fixed start
' range taken from its page size. fnQryEscape protects every quoted literal both functions embed.
Imports System.Web
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.QueryFilter

Imports QBOAPIV3VS2010.CommonStubNew

Partial Public Class QBAPIV3Cl


    ''' <summary>
    ''' Backslashes are doubled before quotes are escaped, so the backslash added in front of a
    ''' quote is not doubled again; O'Brien\X becomes O\'Brien\\X. A Nothing value passes through
    ''' unchanged.
    ''' </summary>
    Private Shared Function fnQryEscape(ByVal pValue As String) As String
        If pValue Is Nothing Then Return pValue
        Return pValue.Replace("\", "\\").Replace("'", "\'")
    End Function

    ''' <summary>
    ''' The ByRef outputs are overwritten for each bill received, so they end up holding the last
    ''' bill of the last page, not the first. A pMaxResults that is not an integer is ignored.
    ''' </summary>
    Public Shared Function QBAPIBillQuerySub(
     Optional ByVal pName As String = Nothing,
     Optional ByVal pId As String = Nothing,
     Optional ByVal pDocNum As String = Nothing,
     Optional ByVal pTxnDateFrom As String = Nothing,
     Optional ByVal pTxnDateTo As String = Nothing,
     Optional ByVal pModDateFrom As String = Nothing,
     Optional ByVal pModTimeFrom As String = Nothing,
     Optional ByVal pModDateTo As String = Nothing,
     Optional ByVal pModTimeTo As String = Nothing,
                Optional ByVal pCreateDateFrom As String = Nothing,
                Optional ByVal pCreateTimeFrom As String = Nothing,
                Optional ByVal pCreateDateTo As String = Nothing,
                Optional ByVal pCreateTimeTo As String = Nothing,
     Optional ByVal pPaidStatus As enPaidStatus = enPaidStatus.psAll,
     Optional ByRef pOutID As String = "",
     Optional ByRef pOutSyncToken As String = "",
     Optional ByRef pOutRetObj As Bill = Nothing,
     Optional ByVal pIDAR As String() = Nothing,
     Optional ByVal pMaxResults As String = "",
     Optional ByRef pOutReason As String = "") As List(Of Bill)

        Dim i As Integer = 0
        Dim lID As String
        Dim lDt As Date
        Dim lIncludeLimit As Boolean
        Dim lMaxResults As String
        Dim lLimit As Integer
        Dim qryFilter As String
        Dim lEventMsg As String
        Dim Remainder As Integer

        lEventMsg = Nothing
        lID = pId
        Dim lSQL As String = Nothing
        Dim lCriteria As String = " WHERE "
        pOutReason = ""
        QBAPIBillQuerySub = New List(Of Bill)
        ' In VB, Nothing compares equal to "", so omitted arguments count as empty here. Paging
        ' with STARTPOSITION is turned on only when neither an Id nor a document number is given.
        If pId <> "" Or pDocNum <> "" Then
            Remainder = 0
        Else
            Remainder = 1
        End If
        ' The Integer is converted to Boolean: 0 becomes False and 1 becomes True.
        lIncludeLimit = Remainder
        lMaxResults = ""
        Dim lMaxNum As Integer
        ' Invariant culture keeps the number as plain digits in the query text. Unparsable text
        ' leaves lMaxResults empty, so the branches below fall back to QBOGetLimit.
        If pMaxResults <> "" AndAlso Integer.TryParse(pMaxResults, lMaxNum) Then lMaxResults = lMaxNum.ToString(System.Globalization.CultureInfo.InvariantCulture)
        fnDebug("AB API Credit Memo Query Sub Entered name=" & pName & " Doc=" & pDocNum & " id=" & pId & " txndatefrom=" & pTxnDateFrom &
                " txdateto=" & pTxnDateTo & " moddatefrom" & pModDateFrom & " ModTimeFrom=" & pModTimeFrom & " ModDateTo=" &
                pModDateTo & " ModTimeTo=" & pModTimeTo, 5, False, True, True, False, False)
        Dim qboqueryservice = New QueryService(Of Bill)(QBAPIV3Cl.theContext)
        Dim entities As Object = Nothing
        Dim obj As Object = Nothing
        Try
            ' This branch writes its own page size of 2 into the statement and does not set
            ' lMaxResults. With no pMaxResults given, no paging clause is added and exactly one
            ' query runs.
            If Not String.IsNullOrEmpty(pId) Then
                lSQL = "SELECT * FROM Bill WHERE Id = '" & fnQryEscape(pId) & "' MaxResults 2"
            ElseIf (pIDAR IsNot Nothing) Then
                If lMaxResults = "" Then lMaxResults = QBOGetLimit
                ' The loop variable reuses lID. Each non-empty Id is quoted, and the trailing
                ' comma is trimmed on every pass. For {"5","","7"} the statement becomes SELECT *
                ' FROM Bill WHERE Id IN ('5','7').
                For Each lID In pIDAR
                    If lSQL = "" Then lSQL = "SELECT * FROM Bill WHERE Id IN ("
                    If lID <> "" Then
                        lSQL = lSQL & If(lSQL.EndsWith("("), "", ",") & "'" & fnQryEscape(lID) & "',"
                    End If
                    If lSQL.EndsWith(",") Then
                        lSQL = Left(lSQL, lSQL.Length - 1)
                    End If
                Next
                lSQL = lSQL & ") "
            ElseIf Not String.IsNullOrEmpty(pDocNum) Then
                lSQL = "SELECT * FROM Bill WHERE DocNumber = '" & fnQryEscape(pDocNum) & "' "
                If lMaxResults = "" Then lMaxResults = QBOGetLimit
            ElseIf Not String.IsNullOrEmpty(pTxnDateFrom) OrElse Not String.IsNullOrEmpty(pTxnDateTo) Then
                If lMaxResults = "" Then lMaxResults = QBOGetLimit
                If lSQL = "" Then lSQL = "SELECT * FROM Bill "
                ' IsDate is checked before assigning to lDt, because the implicit string-to-Date
                ' conversion would throw. On a bad date the function leaves through ExitQuery with
                ' an empty list, not Nothing, and pOutReason says why.
                If pTxnDateFrom <> "" Then
                    If Not IsDate(pTxnDateFrom) Then
                        pOutReason = "Date From is not a proper date " & pTxnDateFrom
                        GoTo ExitQuery
                    End If
                    lDt = pTxnDateFrom
                    ' The yyyy-MM-dd pattern produces a date-only literal, so the comparison is by
                    ' calendar day. lCriteria switches to AND, so a later bound adds to the WHERE
                    ' clause instead of starting a new one.
                    lSQL = lSQL & lCriteria & " TxnDate >='" & Replace(Format(lDt, "yyyy-MM-dd"), " ", "T") & "' "
                    lCriteria = " AND "
                End If
                If pTxnDateTo <> "" Then
                    If Not IsDate(pTxnDateTo) Then
                        pOutReason = "Date To is not a proper date " & pTxnDateTo
                        GoTo ExitQuery
                    End If
                    lDt = pTxnDateTo
                    lSQL = lSQL & lCriteria & " TxnDate <='" & Replace(Format(lDt, "yyyy-MM-dd"), " ", "T") & "' "
                    lCriteria = " AND "
                End If
            ElseIf Not String.IsNullOrEmpty(pCreateDateFrom) OrElse Not String.IsNullOrEmpty(pCreateDateTo) OrElse Not String.IsNullOrEmpty(pCreateTimeFrom) OrElse Not String.IsNullOrEmpty(pCreateTimeTo) Then
                If lMaxResults = "" Then lMaxResults = QBOGetLimit
                If lSQL = "" Then lSQL = "SELECT * FROM Bill "
                If pCreateDateFrom <> "" Then
                    If Not IsDate(pCreateDateFrom) Then
                        pOutReason = "Date From is not a proper date " & pCreateDateFrom
                        GoTo ExitQuery
                    End If
                    ' The time is joined to the date before conversion, but the format keeps only
                    ' the day part. If only a creation time is given, this branch is still chosen
                    ' but adds no condition.
                    lDt = Trim(pCreateDateFrom & " " & pCreateTimeFrom)
                    lSQL = lSQL & lCriteria & " MetaData.CreateTime >='" & Replace(Format(lDt, "yyyy-MM-dd"), " ", "T") & "' "
                    lCriteria = " AND "
                End If
                If pCreateDateTo <> "" Then
                    If Not IsDate(pCreateDateTo) Then
                        pOutReason = "Date To is not a proper date " & pCreateDateTo
                        GoTo ExitQuery
                    End If
                    lDt = Trim(pCreateDateTo & " " & pCreateTimeTo)
                    lSQL = lSQL & lCriteria & " MetaData.CreateTime <='" & Replace(Format(lDt, "yyyy-MM-dd"), " ", "T") & "' "
                    lCriteria = " AND "
                End If

            ElseIf Not String.IsNullOrEmpty(pModDateFrom) OrElse Not String.IsNullOrEmpty(pModDateTo) OrElse Not String.IsNullOrEmpty(pModTimeFrom) OrElse Not String.IsNullOrEmpty(pModTimeTo) Then
                If lMaxResults = "" Then lMaxResults = QBOGetLimit
                If lSQL = "" Then lSQL = "SELECT * FROM Bill "
                If pModDateFrom <> "" Then
                    If Not IsDate(pModDateFrom) Then
                        pOutReason = "Date From is not a proper date " & pModDateFrom
                        GoTo ExitQuery
                    End If
                    ' When a time is supplied, the format keeps hours, minutes and seconds, and
                    ' the space becomes T. A date plus "14:30" yields yyyy-MM-ddT14:30:00.
                    lDt = CDate(Trim(pModDateFrom & " " & pModTimeFrom))
                    lSQL = lSQL & lCriteria & " MetaData.LastUpdatedTime >='" & Replace(Format(lDt, If(pModTimeFrom = "", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss")), " ", "T") & "' "
                    lCriteria = " AND "
                End If
                If pModDateTo <> "" Then
                    If Not IsDate(pModDateTo) Then
                        pOutReason = "Date To is not a proper date " & pModDateTo
                        GoTo ExitQuery
                    End If
                    lDt = CDate(Trim(pModDateTo & " " & pModTimeTo))
                    lSQL = lSQL & lCriteria & " MetaData.LastUpdatedTime <='" & Replace(Format(lDt, If(pModTimeTo = "", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss")), " ", "T") & "' "
                    lCriteria = " AND "
                End If
            ElseIf Not String.IsNullOrEmpty(pName) Then
                If lMaxResults = "" Then lMaxResults = QBOGetLimit
                ' The vendor name is resolved to an Id through the vendor query, and only the
                ' first match is used. Text that the vendor query put in pOutReason is kept after
                ' the "Vendor not found" prefix.
                Dim lVendors As List(Of Vendor) = QBAPIVendorQuerySub(pName, pOutReason:=pOutReason)
                If aIsNothingOrEmpty(lVendors, "") Then
                    pOutReason = "Vendor not found " & pName & " " & pOutReason
                    GoTo ExitQuery
                End If
                lSQL = "SELECT * FROM Bill WHERE VendorRef = '" & fnQryEscape(lVendors(0).Id) & "' "
            Else
                ' Paid status is expressed through Balance. If no page size was requested,
                ' MaxResults 1000 goes straight into the statement while lMaxResults stays empty,
                ' so only one query runs.
                If aIsNil(pName) AndAlso aIsNil(pId) AndAlso aIsNil(pDocNum) Then
                    lSQL = "SELECT * FROM Bill "
                    If pPaidStatus = enPaidStatus.psAll Then
                    ElseIf pPaidStatus = enPaidStatus.psPaidOnly Then
                        lSQL = lSQL & lCriteria & " Balance = 0 "
                    ElseIf pPaidStatus = enPaidStatus.psNotPaidOnly Then
                        lSQL = lSQL & lCriteria & " Balance <> 0 "
                    End If
                    If lMaxResults = "" Then lSQL = lSQL & " MaxResults 1000 "
                End If
            End If

        Catch ex As Exception
            pOutReason = "abapi Bill query failed " & ex.Message
            QBAPIBillQuerySub = Nothing
            GoTo ExitQuery
        End Try
        qryFilter = ""
        Try
            ' %start% is a placeholder that the loop below replaces on each call. A statement
            ' without it is executed once.
            If lMaxResults <> "" Then
                If lIncludeLimit Then lSQL = lSQL & " STARTPOSITION %start% "
                lSQL = lSQL & " MaxResults " & lMaxResults & " "
            End If
            ' Val("") is 0, so without a page size every start position computes to 1.
            lLimit = Val(lMaxResults)
            Dim lBill As Bill = Nothing
            Dim calls As Integer = 0
            Do
                ' The start position is calls × lLimit + 1. With a limit of 100, calls 0, 1 and 2
                ' give 1, 101 and 201.
                qryFilter = lSQL.Replace("%start%", Format(calls * lLimit + 1, "0"))
                fnDebug("AB API Bill Query Sub SQL=" & qryFilter, 5, False, True, True, False, False)
                entities = qboqueryservice.ExecuteIdsQuery(qryFilter)
                ' entities is late-bound as Object, so count is resolved at run time. A Nothing
                ' result or an empty page ends the paging.
                If entities Is Nothing OrElse Not entities.count > 0 Then
                    Exit Do
                End If
                For Each lBill In entities
                    Call QBAPIBillQuerySub.Add(lBill)
                    pOutRetObj = lBill
                    pOutID = lBill.Id
                    pOutSyncToken = lBill.SyncToken
                Next
                ' A statement with no paging placeholder stops after its first page.
                If Not lSQL.Contains("%start%") Then Exit Do
                calls = calls + 1
            Loop While calls <= 99999
        Catch ex As Exception
            pOutReason = "abapi Bill query failed " & ex.Message & " SQL=" & lSQL & "///" & qryFilter
            QBAPIBillQuerySub = Nothing
        End Try
' Normal completion and every GoTo ExitQuery reach this label. It logs the count, or "none" when
' the list is Nothing.
ExitQuery:
        lEventMsg = "Count=none "
        If QBAPIBillQuerySub IsNot Nothing Then
            lEventMsg = "Count=" & QBAPIBillQuerySub.Count
        End If
        Call fnDebug("AB API Bill Query Sub Exit " & lEventMsg & " Range=" & lIncludeLimit, 5, False, True, True, False, False)
    End Function
    ''' <summary>
    ''' pMaxResults defaults to "1000". Bills that come back as Nothing are skipped rather than
    ''' added.
    ''' </summary>
    Public Shared Function QBAPIBillQuerySubOld(
    Optional ByVal pName As String = Nothing,
    Optional ByVal pId As String = Nothing,
    Optional ByVal pDocNum As String = Nothing,
    Optional ByVal pTxnDateFrom As String = Nothing,
    Optional ByVal pTxnDateTo As String = Nothing,
    Optional ByVal pModDateFrom As String = Nothing,
    Optional ByVal pModTimeFrom As String = Nothing,
    Optional ByVal pModDateTo As String = Nothing,
    Optional ByVal pModTimeTo As String = Nothing,
        Optional ByVal pPaidStatus As enPaidStatus = enPaidStatus.psAll,
        Optional ByVal pIDAR As String() = Nothing,
    Optional ByVal pMaxResults As String = "1000",
    Optional ByRef pOutReason As String = "") As List(Of Bill)

        Dim i As Integer = 0
        Dim ID As String
        Dim lCnt As Integer
        Dim DocNumberWork As String = ""
        Dim lMaxResults As String
        Dim lLimit As Integer
        Dim lCnt2 As Integer
        Dim lStarting As Double
        Dim qryFilter As String
        Dim lSort As Integer

        Dim lSQL As String = Nothing
        ID = pId
        pOutReason = ""
        QBAPIBillQuerySubOld = New List(Of Bill)
        Dim lLastEntity As Bill
        Dim DocNumAdit As String = ""
        Dim qboqueryservice = New QueryService(Of Bill)(QBAPIV3Cl.theContext)
        Dim entities As Object = Nothing
        Dim obj As Object = Nothing
        Dim lMaxNum As Integer
        lMaxResults = ""
        ' Text that is not numeric leaves lMaxResults empty. The paging loop's range then runs
        ' from 1 to -1, so it is empty and no query is sent.
        If Integer.TryParse(pMaxResults, lMaxNum) Then lMaxResults = lMaxNum.ToString(System.Globalization.CultureInfo.InvariantCulture)
        Dim lWhere As String = " WHERE "
        Try
            lSQL = "SELECT * FROM Bill "
            If Not String.IsNullOrEmpty(pId) Then
                lSQL = lSQL & lWhere & " Id = '" & fnQryEscape(pId) & "' "
                lWhere = " AND "
            ElseIf Not aIsNothingOrEmpty(pIDAR, "") Then
                ' The escaped Ids are joined with ',' between them. {"5","7"} gives Id IN
                ' ('5','7').
                lSQL = lSQL & lWhere & " Id IN ('" & Join(Array.ConvertAll(pIDAR, New Converter(Of String, String)(AddressOf fnQryEscape)), "','") & "') "
                lWhere = " AND "
            ElseIf Not String.IsNullOrEmpty(pDocNum) Then
                DocNumAdit = ""
                ' Only pDocNum is iterated, so the IN list always holds at most one quoted value.
                For Each DocNumberWork In New String() {pDocNum}
                    If DocNumberWork <> "" Then
                        DocNumAdit = DocNumAdit & "'" & fnQryEscape(DocNumberWork) & "',"
                    End If
                Next
                DocNumAdit = Trim(DocNumAdit)
                If DocNumAdit.EndsWith(",") Then
                    DocNumAdit = Left(DocNumAdit, Len(DocNumAdit) - 1)
                End If
                lSQL = lSQL & lWhere & " DocNumber IN (" & DocNumAdit & " ) "
                lWhere = " AND "
            ElseIf Not String.IsNullOrEmpty(pTxnDateFrom) OrElse Not String.IsNullOrEmpty(pTxnDateTo) Then
                If pTxnDateFrom <> "" Then
                    ' CDate runs without an IsDate check. A bad date throws, is caught below, and
                    ' the function returns Nothing.
                    lSQL = lSQL & lWhere & " TxnDate >='" & Format(CDate(pTxnDateFrom), "yyyy-MM-dd") & "' "
                    lWhere = " AND "
                End If
                If pTxnDateTo <> "" Then
                    lSQL = lSQL & lWhere & " TxnDate <='" & Format(CDate(pTxnDateTo), "yyyy-MM-dd") & "' "
                    lWhere = " AND "
                End If
            ElseIf Not String.IsNullOrEmpty(pModDateFrom) OrElse Not String.IsNullOrEmpty(pModDateTo) Then
                ' A time is used only together with its date. When times are given with no date,
                ' the empty branch that follows leaves the statement unfiltered.
                If pModDateFrom <> "" Then
                    lSQL = lSQL & lWhere & " MetaData.LastUpdatedTime >='" & Replace(Format(CDate(Trim(pModDateFrom & " " & pModTimeFrom)), If(pModTimeFrom = "", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss")), " ", "T") & "' "
                    lWhere = " AND "
                End If
                If pModDateTo <> "" Then
                    lSQL = lSQL & lWhere & " MetaData.LastUpdatedTime <='" & Replace(Format(CDate(Trim(pModDateTo & " " & pModTimeTo)), If(pModTimeTo = "", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss")), " ", "T") & "' "
                    lWhere = " AND "
                End If
            ElseIf Not String.IsNullOrEmpty(pModTimeFrom) OrElse Not String.IsNullOrEmpty(pModTimeTo) Then
            ElseIf Not String.IsNullOrEmpty(pName) Then
                Dim lVendors As List(Of Vendor) = QBAPIVendorQuerySub(pName, pOutReason:=pOutReason)
                If aIsNothingOrEmpty(lVendors, "") Then
                    pOutReason = "Vendor not found " & pName & " " & pOutReason
                    GoTo ExitQuery
                End If
                lSQL = lSQL & lWhere & " VendorRef = '" & fnQryEscape(lVendors(0).Id) & "' "
                lWhere = " AND "
            Else
                If aIsNil(pName) AndAlso aIsNil(pId) AndAlso aIsNil(pDocNum) Then
                    lSQL = "SELECT * FROM Bill "
                    If pPaidStatus = enPaidStatus.psAll Then
                    ElseIf pPaidStatus = enPaidStatus.psPaidOnly Then
                        lSQL = lSQL & lWhere & " Balance = 0 "
                        lWhere = " AND "
                    ElseIf pPaidStatus = enPaidStatus.psNotPaidOnly Then
                        lSQL = lSQL & lWhere & " Balance <> 0 "
                        lWhere = " AND "
                    End If
                End If
            End If

        Catch ex As Exception
            pOutReason = "abapi Bill query failed " & ex.Message
            QBAPIBillQuerySubOld = Nothing
            GoTo ExitQuery
        End Try
        ' No STARTPOSITION is added, so the %max% and %start% replacements in the loop find
        ' nothing and every pass sends the same statement.
        If lMaxResults <> "" Then lSQL = lSQL & " MaxResults " & lMaxResults
        qryFilter = ""
        lLimit = Val(lMaxResults)
        lSort = Val(lMaxResults)
        lLastEntity = Nothing
        Try
            ' The range is 1 to limit−1, stepping by the limit. With the default 1000, 1 to 999
            ' stepping by 1000 runs exactly once. A limit of 1 gives an empty range, so no query
            ' is sent.
            For lStarting = 1 To Val(lMaxResults) - 1 Step lSort
                qryFilter = Replace(Replace(lSQL, "%max%", lMaxResults), "%start%", lStarting)
                entities = qboqueryservice.ExecuteIdsQuery(qryFilter)
                ' lCnt counts the bills in this page and is logged, then reset; lCnt2 keeps a
                ' running total.
                For Each lBill As Bill In entities
                    lCnt2 = lCnt2 + 1
                    lCnt = lCnt + 1
                    If lBill IsNot Nothing Then Call QBAPIBillQuerySubOld.Add(lBill)
                Next
                fnDebug("AB API Bill Query Sub Loop Start=" & lStarting & " max=" & lMaxResults & " CntThis=" & lCnt & " SQL=" & qryFilter, 5, False, True, True, False, False)
                lSort = lCnt
                lCnt = 0
            Next
        Catch ex As Exception
            pOutReason = "abapi Bill query failed " & ex.Message & " SQL=" & lSQL
            QBAPIBillQuerySubOld = Nothing
        End Try
ExitQuery:
        DocNumberWork = ""
        ' Only the size of the last page is logged, since entities holds just that result.
        If entities IsNot Nothing Then DocNumberWork = " ObjCnt=" & entities.count
        Call fnDebug("AB API Bill Query Exit " & DocNumberWork & " Max=" & lMaxResults & " SQL=" & qryFilter, 5, False, True, True, False, False)
    End Function

End Class
