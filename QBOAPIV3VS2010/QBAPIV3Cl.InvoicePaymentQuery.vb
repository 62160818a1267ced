' Queries QuickBooks Online invoices and payments with a query string assembled from whichever
' filter arguments are given, pages through the results and returns them as a list. Both routines
' pick one filter family in a fixed order: Id, then DocNumber, then a transaction-date range. When
' no modification date or time is given, they next fall back to all records, an Id list or one
' customer, and otherwise to a modification-date range. Each page is fetched through a
' QueryService on the shared theContext. Every record is added to both the returned list and the
' ByRef Collection, and the last record's object, Id and SyncToken are copied to the other out
' arguments.
Imports System.DateTime
Imports System.Security.Cryptography.X509Certificates
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Security

Partial Public Class QBAPIV3Cl



    ''' <summary>
    ''' Returns invoices matching the first applicable filter. A bad date or a customer that cannot
    ''' be found returns the empty list with pOutReason set, while an exception while building or
    ''' running the query returns Nothing. pPaidStatus only adds a Balance condition when no other
    ''' filter is given.
    ''' </summary>
    Public Shared Function QBAPIInvoiceQuerySub(Optional ByVal pName As String = Nothing _
        , Optional ByVal pId As String = Nothing _
        , Optional ByVal pNameId As String = "" _
        , Optional ByVal pFullyQualifiedpName As String = Nothing _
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
        , Optional ByVal pIDAR() As String = Nothing _
        , Optional ByVal pPaidStatus As enPaidStatus = enPaidStatus.psAll _
        , Optional ByRef pOutID As String = "" _
        , Optional ByRef pOutSyncToken As String = "" _
        , Optional ByRef pOutRetObj As Intuit.Ipp.Data.Invoice = Nothing _
        , Optional ByRef pOutCollection As Collection = Nothing _
        , Optional ByRef pOutReason As String = "" _
        ) As List(Of Intuit.Ipp.Data.Invoice)

        Dim StartPositionIncrement As Integer = 0


        Dim IsIDQuery As Boolean
        Dim theWhereStr As String
        Dim ID0 As String = pId
        Dim theIDLimit As String
        Dim theQBSQL As String
        Dim QBSQLLimit As String = QBOGetLimit
        Dim theQBSQLS As String
        Dim theWhere As String = " WHERE "
        Dim theList As List(Of Invoice)
        Dim theQueryService As Intuit.Ipp.QueryFilter.QueryService(Of Intuit.Ipp.Data.Invoice)

        Dim theQueryResult As Object

        Dim theIDSResult As Object
        Dim theRange As Integer

        Dim theInvoice As Invoice = Nothing

        pOutReason = ""


        Dim theIDList As String = ""

        fnDebug("AB API Invoice Query Sub Entered name=" & pName & " Doc=" & pDocNum & " id=" & pId & " txndatefrom=" & pTxnDateFrom & " txdateto=" & pTxnDateTo & " moddatefrom" & pModDateFrom & " ModTimeFrom=" & pModTimeFrom & " ModDateTo=" & pModDateTo & " ModTimeTo=" & pModTimeTo, 5, False, True, True, False, False)

        ' Paging is used only when neither Id nor DocNum is given; Nothing equals an empty string
        ' here, so omitted arguments count as empty.
        IsIDQuery = (pId = "" AndAlso pDocNum = "")

        pOutID = ""
        pOutSyncToken = ""
        pOutRetObj = Nothing
        pOutCollection = Nothing
        theList = New List(Of Invoice)

        theQueryService = New Intuit.Ipp.QueryFilter.QueryService(Of Intuit.Ipp.Data.Invoice)(theContext)
        theQueryResult = Nothing
        theIDSResult = Nothing

        theWhereStr = " WHERE "
        theIDLimit = QBOGetLimit
        Try

            If String.IsNullOrEmpty(pId) = False Then
                ' Single quotes in the Id or document number are escaped with a backslash before
                ' the value is placed inside quotes.
                theQBSQL = "SELECT * FROM Invoice WHERE Id = '" & pId.Replace("'", "\'") & "' "
                theIDLimit = "2"
                theWhereStr = " AND "
            ElseIf String.IsNullOrEmpty(pDocNum) = False Then
                theQBSQL = "SELECT * FROM Invoice WHERE DocNumber = '" & pDocNum.Replace("'", "\'") & "'  "
                theWhereStr = " AND "
            ElseIf (String.IsNullOrEmpty(pTxnDateFrom) = False OrElse String.IsNullOrEmpty(pTxnDateTo) = False) Then
                QBSQLLimit = QBOGetLimit
                ' theQBSQL has not been assigned yet, and an unassigned String compares equal to
                ' an empty string, so the base SELECT is always set here.
                If theQBSQL = "" Then
                    theQBSQL = "SELECT * FROM Invoice "
                End If
                If String.IsNullOrEmpty(pTxnDateFrom) = False Then
                    If IsDate(pTxnDateFrom) = False Then
                        pOutReason = "Date From is not a proper date " & pTxnDateFrom
                        GoTo Quit
                    End If
                    Dim mTxnDateFrom As Date = CDate(pTxnDateFrom)
                    ' Only the date part is sent, as yyyy-MM-dd. theWhere gives the first bound
                    ' WHERE and the second AND, so both bounds produce WHERE TxnDate >='a' AND
                    ' TxnDate <='b'.
                    theQBSQL = theQBSQL & theWhere & " TxnDate >='" & Replace(Format(mTxnDateFrom, "yyyy-MM-dd"), " ", "T") & "' "
                    theWhere = " AND "
                End If
                If String.IsNullOrEmpty(pTxnDateTo) = False Then
                    If IsDate(pTxnDateTo) = False Then
                        pOutReason = "Date To is not a proper date " & pTxnDateTo
                        GoTo Quit
                    End If
                    Dim mTxnDateTo As Date = CDate(pTxnDateTo)
                    theQBSQL = theQBSQL & theWhere & " TxnDate <='" & Replace(Format(mTxnDateTo, "yyyy-MM-dd"), " ", "T") & "' "
                    theWhere = " AND "
                End If
            ElseIf String.IsNullOrEmpty(pModDateFrom) AndAlso String.IsNullOrEmpty(pModDateTo) AndAlso String.IsNullOrEmpty(pModTimeFrom) AndAlso String.IsNullOrEmpty(pModTimeTo) Then
                ' With no name, Id, Id list or DocNum, every invoice is selected. It can be
                ' narrowed by Balance: above zero for unpaid only, equal to zero for paid only.
                If String.IsNullOrEmpty(pName) AndAlso String.IsNullOrEmpty(pId) AndAlso String.IsNullOrEmpty(pDocNum) AndAlso pIDAR Is Nothing Then
                    theQBSQL = "SELECT * FROM Invoice  "
                    If pPaidStatus = enPaidStatus.psNotPaidOnly Then
                        theQBSQL = theQBSQL & theWhereStr & "Balance > '0' "
                        theWhereStr = " AND "
                    ElseIf pPaidStatus = enPaidStatus.psPaidOnly Then
                        theQBSQL = theQBSQL & theWhereStr & "Balance = '0' "
                        theWhereStr = " AND "
                    End If
                ElseIf pIDAR IsNot Nothing Then
                    ' Ids are joined with commas as given and not quoted, e.g. {"12","15"} gives
                    ' WHERE ID IN (12,15).
                    theIDList = Join(pIDAR, ",")
                    theQBSQL = "SELECT * FROM Invoice WHERE ID IN (" & theIDList & ")"

                Else
                    ' Without a customer Id, the name is resolved through QBAPICustomerQuerySub,
                    ' which gets pNameId as its pOutId. If pNameId is still empty afterwards, the
                    ' query is abandoned.
                    If pNameId = "" Then QBAPICustomerQuerySub(pName, pOutId:=pNameId)
                    If pNameId = "" Then
                        pOutReason = "Customer not found " & pName
                        GoTo Quit
                    End If
                    theQBSQL = "SELECT * FROM Invoice WHERE CustomerRef = '" & pNameId.Replace("'", "\'") & "' "
                End If
            Else
                theQBSQL = "SELECT * FROM Invoice "
                If String.IsNullOrEmpty(pModDateFrom) = False Then
                    ' Date and time are joined and trimmed, so a missing time leaves the date
                    ' alone. The format includes the time only when one was given, and the space
                    ' is then replaced with T, giving yyyy-MM-ddTHH:mm:ss.
                    theQBSQL = theQBSQL & theWhere & " MetaData.LastUpdatedTime >='" & Replace(Format(CDate(Trim(pModDateFrom & " " & pModTimeFrom)), If(pModTimeFrom = "", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss")), " ", "T") & "' "
                    theWhere = " AND "
                End If
                If String.IsNullOrEmpty(pModDateTo) = False Then
                    theQBSQL = theQBSQL & theWhere & " MetaData.LastUpdatedTime <='" & Replace(Format(CDate(Trim(pModDateTo & " " & pModTimeTo)), If(pModTimeTo = "", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss")), " ", "T") & "' "
                    theWhere = " AND "
                End If
            End If

            ' With a limit from QBOGetLimit, paged queries get a %start% placeholder that the loop
            ' fills in; an empty limit adds neither clause and the query runs once.
            If QBSQLLimit <> "" Then
                If IsIDQuery Then
                    theQBSQL = theQBSQL & " STARTPOSITION %start% "
                End If
                theQBSQL = theQBSQL & " MaxResults " & QBSQLLimit & " "
            End If
            If pName <> "" AndAlso theQBSQL <> "" Then
            End If

        Catch ex As Exception
            pOutReason = "abapi Invoice query failed " & ex.Message
            theList = Nothing
            GoTo Quit
        End Try

        theQBSQLS = ""

        theRange = Val(QBSQLLimit)
        Try
            If pOutCollection Is Nothing Then pOutCollection = New Collection
            theInvoice = Nothing
            Dim i As Integer = 0
            Do
                ' The start position is one-based: with a limit of 1000, page 0 starts at 1, page
                ' 1 at 1001, and so on.
                theQBSQLS = theQBSQL.Replace("%start%", Format(i * theRange + 1, "0"))
                fnDebug("AB API Invoice Query Sub SQL=" & theQBSQLS, 5, False, True, True, False, False)

                theQueryResult = theQueryService.ExecuteIdsQuery(theQBSQLS)
                ' An empty or missing page ends the loop; count is resolved at run time because
                ' the result is held as Object.
                If (theQueryResult Is Nothing) OrElse Not (theQueryResult.count > 0) Then
                    Exit Do
                End If
                For Each theInvoice In theQueryResult
                    If pPaidStatus = enPaidStatus.psNotPaidOnly AndAlso theInvoice.LinkedTxn IsNot Nothing Then
                        For Each theLinkedTxn As LinkedTxn In theInvoice.LinkedTxn
                        Next
                    End If
                    theList.Add(theInvoice)
                    pOutCollection.Add(theInvoice)
                    ' These out values are overwritten for each record, so they end up describing
                    ' the last record returned.
                    pOutRetObj = theInvoice
                    pOutID = theInvoice.Id
                    pOutSyncToken = theInvoice.SyncToken
                Next
                ' A query without the placeholder returns everything in one call, so leaving the
                ' Try here stops after the first page.
                If theQBSQL.Contains("%start%") = False Then Exit Try
                ' The loop is capped at 100000 pages.
                i = i + 1
            Loop Until i > 99999
        Catch ex As Exception
            pOutReason = "abapi Invoice query failed " & ex.Message & " SQL=" & theQBSQL & "///" & theQBSQLS
            theList = Nothing
            Exit Try
        End Try

Quit:
        ' The exit log shows the record count, or none when an exception left the list as Nothing.
        theIDList = " none "
        If theList IsNot Nothing Then theIDList = theList.Count
        fnDebug("AB API Invoice Query Sub Exit " & theIDList & " Range=" & IsIDQuery, 5, False, True, True, False, False)


        Return theList

    End Function
    ''' <summary>
    ''' Works like the invoice query but for payments, with two differences. pPaidStatus adds a
    ''' Balance condition after every filter family, not only when none is given. The Balance and
    ''' modification-date conditions are joined with theWhereStr, which each branch switches to AND
    ''' once a WHERE has been written.
    ''' </summary>
    Public Shared Function QBAPIPaymentQuerySub(Optional ByVal pName As String = Nothing _
        , Optional ByVal pId As String = Nothing _
        , Optional ByVal pNameId As String = "" _
        , Optional ByVal pFullyQualifiedpName As String = Nothing _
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
        , Optional ByVal pIDAR() As String = Nothing _
        , Optional ByVal pPaidStatus As enPaidStatus = enPaidStatus.psAll _
        , Optional ByRef pOutID As String = "" _
        , Optional ByRef pOutSyncToken As String = "" _
        , Optional ByRef pOutRetObj As Intuit.Ipp.Data.Payment = Nothing _
        , Optional ByRef pOutCollection As Collection = Nothing _
        , Optional ByRef pOutReason As String = "" _
        ) As List(Of Intuit.Ipp.Data.Payment)

        Dim StartPositionIncrement As Integer = 0


        Dim IsIDQuery As Boolean
        Dim theWhereStr As String
        Dim ID0 As String = pId
        Dim theIDLimit As String
        Dim theQBSQL As String
        Dim QBSQLLimit As String = QBOGetLimit
        Dim theQBSQLS As String
        Dim theWhere As String = " WHERE "
        Dim theList As List(Of Payment)
        Dim theQueryService As Intuit.Ipp.QueryFilter.QueryService(Of Intuit.Ipp.Data.Payment)

        Dim theQueryResult As Object

        Dim theIDSResult As Object
        Dim theRange As Integer

        Dim theObject As Payment = Nothing

        pOutReason = ""


        Dim theIDList As String = ""

        fnDebug("AB API Payment Query Sub Entered name=" & pName & " Doc=" & pDocNum & " id=" & pId & " txndatefrom=" & pTxnDateFrom & " txdateto=" & pTxnDateTo & " moddatefrom" & pModDateFrom & " ModTimeFrom=" & pModTimeFrom & " ModDateTo=" & pModDateTo & " ModTimeTo=" & pModTimeTo, 5, False, True, True, False, False)

        IsIDQuery = (pId = "" AndAlso pDocNum = "")

        pOutID = ""
        pOutSyncToken = ""
        pOutRetObj = Nothing
        pOutCollection = Nothing
        theList = New List(Of Payment)

        theQueryService = New Intuit.Ipp.QueryFilter.QueryService(Of Intuit.Ipp.Data.Payment)(theContext)
        theQueryResult = Nothing
        theIDSResult = Nothing

        theWhereStr = " WHERE "
        theIDLimit = QBOGetLimit
        Try

            If String.IsNullOrEmpty(pId) = False Then
                theQBSQL = "SELECT * FROM Payment WHERE Id = '" & pId.Replace("'", "\'") & "' "
                theIDLimit = "2"
                theWhereStr = " AND "
            ElseIf String.IsNullOrEmpty(pDocNum) = False Then
                theQBSQL = "SELECT * FROM Payment WHERE DocNumber = '" & pDocNum.Replace("'", "\'") & "'  "
                theWhereStr = " AND "
            ElseIf (String.IsNullOrEmpty(pTxnDateFrom) = False OrElse String.IsNullOrEmpty(pTxnDateTo) = False) Then
                QBSQLLimit = QBOGetLimit
                If theQBSQL = "" Then
                    theQBSQL = "SELECT * FROM Payment "
                End If
                ' The date bounds use theWhere for their own WHERE, so theWhereStr is set to AND
                ' ahead of time for the Balance condition added after the branches. Example:
                ' psPaidOnly with a from-date gives WHERE TxnDate >='a' AND Balance = '0'.
                theWhereStr = " AND "
                If String.IsNullOrEmpty(pTxnDateFrom) = False Then
                    If IsDate(pTxnDateFrom) = False Then
                        pOutReason = "Date From is not a proper date " & pTxnDateFrom
                        GoTo Quit
                    End If
                    Dim mTxnDateFrom As Date = CDate(pTxnDateFrom)
                    theQBSQL = theQBSQL & theWhere & " TxnDate >='" & Replace(Format(mTxnDateFrom, "yyyy-MM-dd"), " ", "T") & "' "
                    theWhere = " AND "
                End If
                If String.IsNullOrEmpty(pTxnDateTo) = False Then
                    If IsDate(pTxnDateTo) = False Then
                        pOutReason = "Date To is not a proper date " & pTxnDateTo
                        GoTo Quit
                    End If
                    Dim mTxnDateTo As Date = CDate(pTxnDateTo)
                    theQBSQL = theQBSQL & theWhere & " TxnDate <='" & Replace(Format(mTxnDateTo, "yyyy-MM-dd"), " ", "T") & "' "
                    theWhere = " AND "
                End If
            ElseIf String.IsNullOrEmpty(pModDateFrom) AndAlso String.IsNullOrEmpty(pModDateTo) AndAlso String.IsNullOrEmpty(pModTimeFrom) AndAlso String.IsNullOrEmpty(pModTimeTo) Then
                If String.IsNullOrEmpty(pName) AndAlso String.IsNullOrEmpty(pId) AndAlso String.IsNullOrEmpty(pDocNum) AndAlso pIDAR Is Nothing Then
                    theQBSQL = "SELECT * FROM Payment  "
                    If pPaidStatus = enPaidStatus.psNotPaidOnly Then
                        theQBSQL = theQBSQL & theWhereStr & "Balance > '0' "
                        theWhereStr = " AND "
                    ElseIf pPaidStatus = enPaidStatus.psPaidOnly Then
                        theQBSQL = theQBSQL & theWhereStr & "Balance = '0' "
                        theWhereStr = " AND "
                    End If
                ElseIf pIDAR IsNot Nothing Then
                    theIDList = Join(pIDAR, ",")
                    theQBSQL = "SELECT * FROM Payment WHERE ID IN (" & theIDList & ")"
                    theWhereStr = " AND "

                Else
                    ' The customer is resolved as in the invoice query: if the name lookup leaves
                    ' pNameId empty, the query is abandoned with an empty list.
                    If pNameId = "" Then QBAPICustomerQuerySub(pName, pOutId:=pNameId)
                    If pNameId = "" Then
                        pOutReason = "Customer not found " & pName
                        GoTo Quit
                    End If
                    theQBSQL = "SELECT * FROM Payment WHERE CustomerRef = '" & pNameId.Replace("'", "\'") & "' "
                    theWhereStr = " AND "
                End If
            Else
                theQBSQL = "SELECT * FROM Payment "
                If String.IsNullOrEmpty(pModDateFrom) = False Then
                    ' Unlike the invoice routine, the modification bounds use theWhereStr, so the
                    ' later Balance condition joins them with AND.
                    theQBSQL = theQBSQL & theWhereStr & " MetaData.LastUpdatedTime >='" & Replace(Format(CDate(Trim(pModDateFrom & " " & pModTimeFrom)), If(pModTimeFrom = "", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss")), " ", "T") & "' "
                    theWhereStr = " AND "
                End If
                If String.IsNullOrEmpty(pModDateTo) = False Then
                    theQBSQL = theQBSQL & theWhereStr & " MetaData.LastUpdatedTime <='" & Replace(Format(CDate(Trim(pModDateTo & " " & pModTimeTo)), If(pModTimeTo = "", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss")), " ", "T") & "' "
                    theWhereStr = " AND "
                End If
            End If
            ' This runs for every filter family; e.g. an Id query with psNotPaidOnly becomes WHERE
            ' Id = '7' AND Balance > '0'.
            If pPaidStatus = enPaidStatus.psNotPaidOnly Then
                theQBSQL = theQBSQL & theWhereStr & "Balance > '0' "
                theWhereStr = " AND "
            ElseIf pPaidStatus = enPaidStatus.psPaidOnly Then
                theQBSQL = theQBSQL & theWhereStr & "Balance = '0' "
                theWhereStr = " AND "
            End If
            If QBSQLLimit <> "" Then
                If IsIDQuery Then
                    theQBSQL = theQBSQL & " STARTPOSITION %start% "
                End If
                theQBSQL = theQBSQL & " MaxResults " & QBSQLLimit & " "
            End If
            If pName <> "" AndAlso theQBSQL <> "" Then
            End If

        Catch ex As Exception
            pOutReason = "abapi Payment query failed " & ex.Message
            theList = Nothing
            GoTo Quit
        End Try

        theQBSQLS = ""

        theRange = Val(QBSQLLimit)
        Try
            If pOutCollection Is Nothing Then pOutCollection = New Collection
            theObject = Nothing
            Dim i As Integer = 0
            Do
                ' Paging works as in the invoice query: page i starts at i × limit + 1, and an
                ' empty page ends the loop.
                theQBSQLS = theQBSQL.Replace("%start%", Format(i * theRange + 1, "0"))
                fnDebug("AB API Payment Query Sub SQL=" & theQBSQLS, 5, False, True, True, False, False)

                theQueryResult = theQueryService.ExecuteIdsQuery(theQBSQLS)
                If (theQueryResult Is Nothing) OrElse Not (theQueryResult.count > 0) Then
                    Exit Do
                End If
                For Each theObject In theQueryResult
                    theList.Add(theObject)
                    pOutCollection.Add(theObject)
                    pOutRetObj = theObject
                    pOutID = theObject.Id
                    pOutSyncToken = theObject.SyncToken
                Next
                ' Without the placeholder only one page is fetched, so the Try is left here.
                If theQBSQL.Contains("%start%") = False Then Exit Try
                i = i + 1
            Loop Until i > 99999
        Catch ex As Exception
            pOutReason = "abapi Payment query failed " & ex.Message & " SQL=" & theQBSQL & "///" & theQBSQLS
            theList = Nothing
            Exit Try
        End Try

Quit:
        theIDList = " none "
        ' The exit log shows the record count, or none when an exception left the list as Nothing.
        If theList IsNot Nothing Then theIDList = theList.Count
        fnDebug("AB API Payment Query Sub Exit " & theIDList & " Range=" & IsIDQuery, 5, False, True, True, False, False)


        Return theList

    End Function

End Class
