' Read-only queries against the shared theContext, covering sales receipts, companies and company
' info, plus a lookup of custom field positions in shared name arrays. The sales receipt query
' picks one filter by priority (Id, document number, transaction dates, last-updated dates, else
' all) and pages through results by rewriting a %start% marker in the query text. The company and
' company info queries do no querying when the program is not a web app and has no OAuth profile;
' they only run QBAPIHouseKeeper with the shared credentials and return an empty list.
' QBAPICompanyInfoQuerySub also stores the company's country in shared QBCountry, and all three
' queries log their exit through CommonStubNew.fnDebug.
Imports System, System.IO, System.Collections.Generic, System.Text, System.Linq
Imports System.Web, System.Configuration
Imports System.Xml
Imports System.Xml.XPath
Imports System.Security.Cryptography
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Math
Imports QBOAPIV3VS2010.CommonStubNew
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.Exception
Imports DevDefined.OAuth.Consumer
Imports DevDefined.OAuth.Framework
Imports DevDefined.OAuth.Utility


Partial Public Class QBAPIV3Cl

    'This class shall provide for geting data from Quickbooks


    '====================================================================================================================================================

    Public Shared Function QBAPISalesReceiptQuerySub(Optional ByVal pName As String = Nothing, Optional ByVal pId As String = Nothing, Optional ByVal pDocNum As String = Nothing,
                                                     Optional ByVal pTxnDateFrom As String = Nothing, Optional ByVal pTxnDateTo As String = Nothing,
                                                     Optional ByVal pModDateFrom As String = Nothing, Optional ByVal pModTimeFrom As String = Nothing,
                                                     Optional ByVal pModDateTo As String = Nothing, Optional ByVal pModTimeTo As String = Nothing,
                                                     Optional ByRef pOutCollection As Object = Nothing, Optional ByRef pOutID As String = "",
                                                     Optional ByRef pOutSyncToken As String = "", Optional ByRef pOutRetObj As SalesReceipt = Nothing,
                                                     Optional ByVal pEmailAddr As String = "", Optional ByVal pUseEmailByDefault As Boolean = True,
                                                     Optional ByRef pOutReason As String = "") As List(Of SalesReceipt)
        'query sales receipts by Id, document number, transaction date range or last updated date range
        Dim DateFrom, DateTo As Date
        ' Outputs are built up in TheList, and pOutCollection, pOutID, pOutSyncToken and
        ' pOutRetObj are cleared on entry so values from an earlier call cannot leak into this
        ' one.
        Dim TheList As List(Of SalesReceipt)
        Dim ResumeSel As Long
        Dim UseStartPos As Boolean
        Dim TheLimit As String
        Dim PageSize As Integer
        Dim TheSQL As String = Nothing
        Dim PageSQL As String
        Dim WhereAnd As String
        Dim QueryResult As Object
        Dim TheQueryService As QueryService(Of SalesReceipt)
        Dim ExitInfo As String = Nothing
        Dim TheReceipt As SalesReceipt
        Dim PageNo As Integer
        Dim FoundReceipt As SalesReceipt

        TheList = New List(Of SalesReceipt)
        WhereAnd = " WHERE "
        TheLimit = " "
        ' Any runtime error from here on jumps to ErrHandler instead of throwing to the caller.
        On Error GoTo ErrHandler
        pOutReason = ""
        pOutCollection = Nothing
        pOutID = ""
        pOutSyncToken = ""
        pOutRetObj = Nothing

        ' Lookups by Id or document number run once, without paging; every other mode uses
        ' STARTPOSITION paging.
        If pId <> "" OrElse pDocNum <> "" Then
            UseStartPos = False
        Else
            UseStartPos = True
        End If

        TheQueryService = New QueryService(Of SalesReceipt)(theContext)

        ' Filters are mutually exclusive and taken in this order, so an Id makes the date
        ' arguments ignored; pName is not used in any branch.
        If Not String.IsNullOrEmpty(pId) Then
            ' Limit 2 for an Id lookup; the other branches take the shared QBOGetLimit.
            TheLimit = "2"
            TheSQL = "SELECT * FROM SalesReceipt WHERE Id = '" & Replace(pId, "'", "\'") & "' "
        ElseIf Not String.IsNullOrEmpty(pDocNum) Then
            TheLimit = QBOGetLimit
            TheSQL = "SELECT * FROM SalesReceipt WHERE DocNumber = '" & Replace(pDocNum, "'", "\'") & "' "
        ElseIf Not String.IsNullOrEmpty(pTxnDateFrom) OrElse Not String.IsNullOrEmpty(pTxnDateTo) Then
            TheLimit = QBOGetLimit
            If TheSQL = "" Then
                TheSQL = "SELECT * FROM SalesReceipt "
            End If
            If pTxnDateFrom <> "" Then
                If Not IsDate(pTxnDateFrom) Then
                    pOutReason = "Date From is not a proper date " & pTxnDateFrom
                    GoTo ExitFunc
                End If
                DateFrom = CDate(pTxnDateFrom)
                ' Format gives yyyy-MM-dd for a whole-day bound; the space-to-T Replace only
                ' matters for the time formats in the next branch.
                TheSQL = TheSQL & WhereAnd & " TxnDate >='" & Replace(Format(DateFrom, "yyyy-MM-dd"), " ", "T") & "' "
                WhereAnd = " AND "
            End If
            If pTxnDateTo <> "" Then
                If Not IsDate(pTxnDateTo) Then
                    pOutReason = "Date To is not a proper date " & pTxnDateTo
                    GoTo ExitFunc
                End If
                DateTo = CDate(pTxnDateTo)
                TheSQL = TheSQL & WhereAnd & " TxnDate <='" & Replace(Format(DateTo, "yyyy-MM-dd"), " ", "T") & "' "
                WhereAnd = " AND "
            End If
        ElseIf Not String.IsNullOrEmpty(pModDateFrom) OrElse Not String.IsNullOrEmpty(pModDateTo) OrElse Not String.IsNullOrEmpty(pModTimeFrom) OrElse Not String.IsNullOrEmpty(pModTimeTo) Then
            TheLimit = QBOGetLimit
            If TheSQL = "" Then
                TheSQL = "SELECT * FROM SalesReceipt "
            End If
            If pModDateFrom <> "" Then
                ' The time is appended to the date, and Trim drops the trailing space when the
                ' time is blank; a time given without its date still selects this branch but adds
                ' no condition, so every receipt is returned.
                If Not IsDate(Trim(pModDateFrom & " " & pModTimeFrom)) Then
                    pOutReason = "Date From is not a proper date " & pModDateFrom
                    GoTo ExitFunc
                End If
                DateFrom = CDate(Trim(pModDateFrom & " " & pModTimeFrom))
                ' With a time the bound is formatted yyyy-MM-dd HH:mm:ss and the space becomes T,
                ' giving the yyyy-MM-ddTHH:mm:ss form the query expects.
                TheSQL = TheSQL & WhereAnd & " MetaData.LastUpdatedTime >='" & Replace(Format(DateFrom, If(pModTimeFrom = "", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss")), " ", "T") & "' "
                WhereAnd = " AND "
            End If
            If pModDateTo <> "" Then
                If Not IsDate(Trim(pModDateTo & " " & pModTimeTo)) Then
                    pOutReason = "Date To is not a proper date " & pModDateTo
                    GoTo ExitFunc
                End If
                DateTo = CDate(Trim(pModDateTo & " " & pModTimeTo))
                TheSQL = TheSQL & WhereAnd & " MetaData.LastUpdatedTime <='" & Replace(Format(DateTo, If(pModTimeTo = "", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss")), " ", "T") & "' "
                WhereAnd = " AND "
            End If
        Else
            TheLimit = QBOGetLimit
            TheSQL = "SELECT * FROM SalesReceipt "
        End If

        If TheSQL = "" Then
            TheSQL = "SELECT * FROM SalesReceipt "
        End If
        ' The %start% marker is only added for paged modes and is replaced per page in the loop
        ' below.
        If TheLimit <> "" Then
            If UseStartPos Then
                TheSQL &= " STARTPOSITION %start% "
            End If
            TheSQL = TheSQL & " MaxResults " & TheLimit & " "
        End If

        QueryResult = Nothing
        PageSQL = ""
        ' Val turns the limit text into the page size; for example a limit of 100 gives start
        ' positions 1, 101, 201 for pages 0, 1 and 2.
        PageSize = CInt(Val(TheLimit))
        TheReceipt = Nothing
        PageNo = 0
        Do
            PageSQL = TheSQL.Replace("%start%", Format(PageNo * PageSize + 1, "0"))
            CommonStubNew.fnDebug("AB API Sales Receipt Query Sub SQL=" & PageSQL, 5, False, True, True, False, False)
            QueryResult = TheQueryService.ExecuteIdsQuery(PageSQL)
            ' QueryResult is late-bound, so count and add are resolved at run time; an empty or
            ' Nothing page ends the loop.
            If QueryResult IsNot Nothing AndAlso QueryResult.count > 0 Then
                If pOutCollection Is Nothing Then
                    pOutCollection = New Collection
                End If
                For Each TheReceipt In QueryResult
                    TheList.Add(TheReceipt)
                    pOutCollection.add(TheReceipt)
                    ' The single-value outputs are overwritten for each receipt, so they end up
                    ' describing the last receipt returned.
                    pOutRetObj = TheReceipt
                    pOutID = TheReceipt.Id
                    pOutSyncToken = TheReceipt.SyncToken
                Next
            Else
                Exit Do
            End If
            ' Non-paged queries stop after the first page; paged ones continue until an empty page
            ' or the 100000-page cap.
            If Not TheSQL.Contains("%start%") Then
                Exit Do
            End If
            PageNo += 1
        Loop While PageNo <= 99999

        ' For an Id lookup that returned nothing, the same query is run once more and its first
        ' row kept.
        If pId <> "" AndAlso TheList.Count = 0 Then
            FoundReceipt = TheQueryService.ExecuteIdsQuery(TheSQL).FirstOrDefault()
            If FoundReceipt IsNot Nothing Then
                TheList.Add(FoundReceipt)
            End If
        End If

' Validation failures also land here, returning whatever TheList holds, which for those cases is
' empty.
ExitFunc:
        ExitInfo = " Nothing " & TheSQL
        If TheList IsNot Nothing Then
            ExitInfo = " Cnt=" & CStr(TheList.Count) & " " & TheSQL
        End If
        CommonStubNew.fnDebug("AB API Sales Receipt Query Sub Exit " & ExitInfo & " " & pOutReason & ExitInfo, 5, False, True, True, False, False)
        Return TheList

' The error is kept in CommonStubNew.Ern and Erd. When MyTesting is set the debugger breaks and
' ResumeSel picks the next step: 0 (preset) retries the failing statement, 1 returns the list so
' far, 2 skips it. Otherwise execution falls to End Function, and since the function's own result
' was never assigned it returns Nothing.
ErrHandler:
        CommonStubNew.Ern = Err.Number
        CommonStubNew.Erd = Err.Description
        pOutReason = "AB API Sales Receipt Query Sub Err=" & CStr(CommonStubNew.Ern) & " " & CommonStubNew.Erd
        If MyTesting Then
            ResumeSel = 0
            Debugger.Break()
            If ResumeSel = 0 Then
                Resume
            End If
            If ResumeSel = 1 Then
                QBAPISalesReceiptQuerySub = TheList
                Exit Function
            End If
            If ResumeSel = 2 Then
                Resume Next
            End If
        End If
    End Function '=========================================================================================================

    ''' <summary>
    ''' Query order is Id, then name, then all companies up to 1000. A failure while running the
    ''' all-companies query returns Nothing; a failure in the single-row fetch below keeps the empty
    ''' list and puts the query text in pOutReason.
    ''' </summary>
    Public Shared Function QBAPICompanyQuerySub(Optional ByVal pName As String = Nothing, Optional ByVal pId As String = Nothing,
                                                Optional ByRef pOutReason As String = "") As List(Of Company)
        'query the company by Id, by name or all of them
        Dim TheList As List(Of Company)
        Dim TheSQL As String = Nothing
        Dim QueryResult As Object
        Dim TheQueryService As QueryService(Of Company)
        Dim ExitInfo As String = Nothing
        TheList = New List(Of Company)

        ' In this case only the housekeeper runs and the caller gets an empty list, so it has to
        ' call again once the profile is set.
        If Not ThisIsAWebApp AndAlso _ippRealmOAuthProfile Is Nothing Then
            QBAPIHouseKeeper(TheRealmID, accessToken, accessTokenSecret, consumerKey, consumerSecret, theContext, TheDataService, True, Nothing, pOutReason)
        Else
            TheQueryService = New QueryService(Of Company)(theContext)
            QueryResult = Nothing
            Try
                If Not String.IsNullOrEmpty(pId) Then
                    TheSQL = "SELECT * FROM Company WHERE Id = '" & Replace(pId, "'", "\'") & "' MaxResults 2"
                ElseIf Not String.IsNullOrEmpty(pName) Then
                    TheSQL = "SELECT * FROM Company WHERE Name = '" & Replace(pName, "'", "\'") & "' "
                    TheSQL &= " MaxResults 2"
                ElseIf String.IsNullOrEmpty(pName) AndAlso String.IsNullOrEmpty(pId) Then
                    ' The all-companies branch fills the list itself and jumps past the single-row
                    ' fetch below.
                    TheSQL = "SELECT * FROM Company  MaxResults 1000 "
                    QueryResult = TheQueryService.ExecuteIdsQuery(TheSQL)
                    If QueryResult IsNot Nothing Then
                        For Each TheCompany As Company In QueryResult
                            TheList.Add(TheCompany)
                        Next
                    End If
                    GoTo ExitFunc
                End If
            Catch ex As Exception
                pOutReason = "abapi Company query failed " & ex.Message
                Return Nothing
            End Try

            Try
                ' Id and name queries allow two rows but only the first match is kept.
                Dim FoundCompany As Company = TheQueryService.ExecuteIdsQuery(TheSQL).FirstOrDefault()
                If FoundCompany IsNot Nothing Then
                    TheList.Add(FoundCompany)
                End If
            Catch ex As Exception
                pOutReason = "abapi Company query failed " & ex.Message & " SQL=" & TheSQL
            End Try
        End If

ExitFunc:
        ExitInfo = "Nothinng"
        If TheList IsNot Nothing Then
            ExitInfo = " Cnt=" & CStr(TheList.Count)
        End If
        CommonStubNew.fnDebug("AB API Company Query Sub Exit " & ExitInfo & " " & pOutReason & " RealmID=" & TheRealmID, 5, False, True, True, False, False)
        Return TheList

    End Function '=========================================================================================================

    ''' <summary>
    ''' Works like QBAPICompanyQuerySub, with the same order, limits and error handling, but for
    ''' CompanyInfo records, and the all-records branch also sets shared QBCountry.
    ''' </summary>
    Public Shared Function QBAPICompanyInfoQuerySub(Optional ByVal pName As String = Nothing, Optional ByVal pId As String = Nothing,
                                                    Optional ByRef pOutReason As String = "") As List(Of CompanyInfo)
        'query the company info by Id, by name or all of them, and keep the company country
        Dim TheList As List(Of CompanyInfo)
        Dim TheCompanyInfo As CompanyInfo
        Dim TheSQL As String = Nothing
        Dim QueryResult As Object
        Dim TheQueryService As QueryService(Of CompanyInfo)
        Dim ExitInfo As String = Nothing
        TheList = New List(Of CompanyInfo)
        TheCompanyInfo = Nothing

        If Not ThisIsAWebApp AndAlso _ippRealmOAuthProfile Is Nothing Then
            QBAPIHouseKeeper(TheRealmID, accessToken, accessTokenSecret, consumerKey, consumerSecret, theContext, TheDataService, True, Nothing, pOutReason)
        Else
            TheQueryService = New QueryService(Of CompanyInfo)(theContext)
            QueryResult = Nothing
            Try
                If Not String.IsNullOrEmpty(pId) Then
                    TheSQL = "SELECT * FROM CompanyInfo WHERE Id = '" & Replace(pId, "'", "\'") & "' MaxResults 2"
                ElseIf Not String.IsNullOrEmpty(pName) Then
                    TheSQL = "SELECT * FROM CompanyInfo WHERE Name = '" & Replace(pName, "'", "\'") & "' "
                    TheSQL &= " MaxResults 2"
                ElseIf String.IsNullOrEmpty(pName) AndAlso String.IsNullOrEmpty(pId) Then
                    TheSQL = "SELECT * FROM CompanyInfo  MaxResults 1000 "
                    QueryResult = TheQueryService.ExecuteIdsQuery(TheSQL)
                    If QueryResult IsNot Nothing Then
                        For Each TheCompanyInfo In QueryResult
                            TheList.Add(TheCompanyInfo)
                        Next
                    End If
                    ' QBCountry takes the Country of the last record iterated; with no records
                    ' TheCompanyInfo is still Nothing, the access throws, and the Catch returns
                    ' Nothing.
                    QBCountry = TheCompanyInfo.Country
                    GoTo ExitFunc
                End If
            Catch ex As Exception
                pOutReason = "abapi CompanyInfo query failed " & ex.Message
                Return Nothing
            End Try

            Try
                Dim FoundInfo As CompanyInfo = TheQueryService.ExecuteIdsQuery(TheSQL).FirstOrDefault()
                If FoundInfo IsNot Nothing Then
                    TheList.Add(FoundInfo)
                End If
            Catch ex As Exception
                pOutReason = "abapi CompanyInfo query failed " & ex.Message & " SQL=" & TheSQL
            End Try
        End If

ExitFunc:
        ExitInfo = "Nothinng"
        If TheList IsNot Nothing Then
            ExitInfo = " Cnt=" & CStr(TheList.Count)
        End If
        CommonStubNew.fnDebug("AB API CompanyInfo Query Sub Exit " & ExitInfo & " " & pOutReason, 5, False, True, True, False, False)
        Return TheList

    End Function '=========================================================================================================

    ''' <summary>
    ''' Returns the position of pCFName in CustFld4CustAR for type C or in CustFldAR for an empty
    ''' type, -1 when no entry matches and -9 for any other type. pCFName is ByVal, so the
    ''' uppercasing does not reach the caller.
    ''' </summary>
    Public Shared Function GetCustomFldNdx(ByVal pCFName As String,
                                           Optional ByVal pType As String = "C", Optional ByRef pOutReason As String = "") As Integer
        'get the array index for the custom field type pType whose valuze is pCFName. Type can be C for Custom or "" for custom

        '0 Index Instructions 1 BillItem 2 ReimbursableLineItems - Fld Name=ItemRef, Val=Id Desc=Custom 
        '0 Index Instructions 1 BillItem 2 NonReimbursableLineItems - Fld Name=ItemRef, Val=Id Desc=Custom Non
        '0 Index Instructions 2 BillItem 2 ReimbursableLineItems - Fld Name=ItemRef, Val=Id Desc=Reimbursable Detail Type
        '0 Index Instructions 2 BillItem 2 NonReimbursableLineItems - Fld Name=ItemRef, Val=Id Desc=Non Reimbursable Detail Type
        '0 Index Instructions 3 BillJE 2 1- Field Name should be QueueId, Value is the External Key in ABQ
        '0 Index Instructions 4 Invoice 2 1- Field Name should be the vehicle number
        '0 Index Instructions 5 Invoice 2 1- Field Name should be the BL number
        '0 Index Instructions 6 Invoice 2 1- Field Name should be the Shipper Reference number
        '0 Index Instructions 7 Invoice 2 1- Field Name should be the BROL id
        '0 Index Instructions 8 Bill 0 - Enter WT or 0 for 
        '0 Index Instructions 9 Bill 1 - Load WT
        '0 Index Instructions 10 ExchangeRate 2 1 Home Curr Code, Val=Curr Code
        '0 Index Instructions 11 ExchangeRate 2 2 Exch Curr Code, Val=Curr Code
        '0 Index Instructions 12 ExchangeRate 2 3 Exch Date, Val=

        'function returns index of array field pCFName of Array type pType (CustomField is Type=C, field from table is type=""
        Dim I As Integer
        Dim TheCustNdx As Integer = -9
        pOutReason = ""

        If pType = "C" Then
            ' Type C tries an exact match first and only falls back to the case-insensitive scan
            ' when it fails.
            TheCustNdx = Array.IndexOf(CustFld4CustAR, pCFName)
            If TheCustNdx < 0 Then
                pCFName = UCase(pCFName)
                For I = 0 To CustFld4CustAR.Length - 1
                    If pCFName = UCase(CustFld4CustAR(I)) Then
                        TheCustNdx = I
                        Exit For
                    End If
                Next
            End If
        ElseIf pType = "" Then
            ' Here the case-insensitive scan always runs after IndexOf and can replace its answer
            ' with the first case-insensitive match; for an array holding abc then ABC, looking up
            ' ABC gives 1 from IndexOf but 0 as the result.
            TheCustNdx = Array.IndexOf(CustFldAR, pCFName)
            pCFName = UCase(pCFName)
            For I = 0 To CustFldAR.Length - 1
                If pCFName = UCase(CustFldAR(I)) Then
                    TheCustNdx = I
                    Exit For
                End If
            Next
        End If
        Return TheCustNdx

    End Function '=========================================================================================================


End Class 'QBAPIV3Cl
