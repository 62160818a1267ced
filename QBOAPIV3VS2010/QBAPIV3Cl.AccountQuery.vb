' Returns the accounts that match an id, account number, name, full name or type. Single lookups
' are served from the local account cache when possible; otherwise a query string is built and run
' with QueryService.ExecuteIdsQuery. The first non-empty filter, in that order, decides the query,
' which also gets an Active condition and a MaxResults limit. Results are merged into
' AccountsListOf and AccountCollection, and into the parallel arrays through
' AddToAccountArrayFromObj except in account-number searches. A query without any filter first
' resets the arrays. GetAccountTypeFromStr maps short type names to AccountTypeEnum values.
Option Strict Off
Imports System.Web
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Exception
Imports DevDefined.OAuth.Consumer
Imports DevDefined.OAuth.Framework
Imports DevDefined.OAuth.Storage
Imports Intuit.Ipp.LinqExtender
Imports Intuit.Ipp.QueryFilter
Imports System.Xml.XPath

Partial Public Class QBAPIV3Cl

    ''' <summary>
    ''' Returns a list that is empty when nothing matched. On error, pOutReason holds the message
    ''' and the query text. pForceQuery skips the cache hits.
    ''' </summary>
    Public Shared Function QBAPIAccountQuerySub(Optional ByVal pFullName As String = "", Optional ByVal pName As String = "", Optional ByVal pContext As ServiceContext = Nothing, Optional ByVal pId As String = Nothing, Optional ByVal pAccountNo As String = Nothing, Optional ByVal pAccountType As String = Nothing, Optional ByVal pAccountSubType As String = Nothing, Optional ByRef pOutID As String = "", Optional ByVal pOutSyncToken As String = "", Optional ByVal pForceQuery As Boolean = False, Optional ByVal pDoCol As Boolean = True, Optional ByRef pCol As Collection = Nothing, Optional ByVal pActiveStr As String = "true", Optional ByRef pOutReason As String = "") As List(Of Account)

        Dim iList As List(Of Intuit.Ipp.Data.Account)
        Dim tAcct As Intuit.Ipp.Data.Account
        Dim tTestName As String
        Dim tName As String
        Dim tFullName As String
        Dim tAccountNo As String
        Dim tId As String
        Dim tSearchStatus As String
        Dim tMaxResults As String

        Dim stringVal As String

        Dim stringVal1 As String

        Dim tNonNull As Boolean

        Dim tOutName As String
        Dim tCount As Integer

        Dim Contxt As ServiceContext
        Dim tFn As String
        Dim tIdx As Integer
        Dim tQBErr As String
        Dim tOutCol As Boolean

        tName = ""
        stringVal = ""
        stringVal1 = ""
        tQBErr = ""

        tId = pId
        tFn = Nothing
        ' Default row limit; single-record filters replace it with 1.
        tMaxResults = QBOGetLimit
        ' The first condition is joined with WHERE and each later one with AND, so conditions can
        ' be appended in any order.
        tSearchStatus = " WHERE "

        iList = New List(Of Intuit.Ipp.Data.Account)
        Contxt = pContext
        tAcct = Nothing
        ' True when no filter was given, which means a full load that rebuilds the cache. In VB a
        ' Nothing string equals "", so the Nothing defaults count as empty.
        tNonNull = If(pName = "" And pFullName = "" And pId = "" And pAccountNo = "" And pAccountType = "" And pAccountSubType = "", True, False)

        On Error GoTo EH
        tAccountNo = UCase(pAccountNo)
        tFullName = UCase(pFullName)

        pOutReason = ""

        pOutID = ""

        pOutSyncToken = ""

        ' The output collection is created when missing, and is emptied when results are collected
        ' for a request without id, name or full name.
        If pCol Is Nothing OrElse ((pDoCol = True) And (pId = "" And pName = "" And pFullName = "")) Then
            If (pCol IsNot Nothing) Then
                pCol.Clear()
            Else
                pCol = New Collection
            End If
        End If

        tFn = "SELECT * FROM Account "
        If (Contxt Is Nothing) Then
            Contxt = theContext
        End If

        Dim svcA As QueryService(Of Intuit.Ipp.Data.Account)

        svcA = New QueryService(Of Intuit.Ipp.Data.Account)(Contxt)
        Dim theAcct As Intuit.Ipp.Data.Account
        Dim qboLst As Object

        qboLst = Nothing
        theAcct = Nothing

        If (AccountsListOf Is Nothing) Then
        Else
            tIdx = tIdx
        End If

        ' A cached copy is returned unless pForceQuery is set. This relies on AccountsListOf being
        ' in the same order as the arrays.
        If Not (String.IsNullOrEmpty(pId)) Then
            tIdx = Array.IndexOf(AccountIDAR, pId.ToUpper)
            If (tIdx > -1) Then
                If Not pForceQuery Then
                    iList.Add(AccountsListOf.Item(tIdx))
                    GoTo ExitPoint
                End If
            End If
            ' Quotes in the value are escaped with a backslash so they stay inside the literal.
            ' For example, id '42' with the default active filter gives roughly SELECT * FROM
            ' Account WHERE Id = '42' AND Active = True MaxResults 1.
            tFn = "SELECT * FROM Account" + tSearchStatus + " Id = '" + pId.Replace("'", "\'") + "' "
            tMaxResults = "1"
            tSearchStatus = " AND "
        ElseIf Not (String.IsNullOrEmpty(pAccountNo)) Then
            ' An account number is tried in AccountNumAR, then against each cached object's
            ' AcctNum, before the service is queried by AcctNum.
            tIdx = Array.IndexOf(AccountNumAR, pAccountNo.ToUpper)
            If (tIdx > -1) Then
                If Not pForceQuery Then
                    iList.Add(AccountsListOf.Item(tIdx))
                    GoTo ExitPoint
                End If
            End If

            If AccountsListOf.Count > 0 Then
                For Each tAcct In AccountsListOf
                    QBGetVal(tAcct.AcctNum, stringVal, False, False, True)
                    If tAccountNo = stringVal Then
                        iList.Add(tAcct)
                        GoTo ExitPoint
                    End If
                Next
            End If

            tFn = "SELECT * FROM Account" + tSearchStatus + "AcctNum = '" + pAccountNo.Replace("'", "\'") + "' "
            tMaxResults = "1"
            tSearchStatus = " AND "
        ElseIf Not (String.IsNullOrEmpty(pName)) Then
            ' A name is first tried as an account number and then as a leaf name, in both the
            ' arrays and the cached objects. Only after that is the service queried, matching on
            ' FullyQualifiedName.
            tIdx = Array.IndexOf(AccountNumAR, pName.ToUpper)
            If (tIdx > -1) Then
                If Not pForceQuery Then
                    iList.Add(AccountsListOf.Item(tIdx))
                    GoTo ExitPoint
                End If
            End If

            If AccountsListOf.Count > 0 Then
                For Each tAcct In AccountsListOf
                    QBGetVal(tAcct.AcctNum, stringVal, False, False, True)
                    If pName.ToUpper = stringVal Then
                        iList.Add(tAcct)
                        GoTo ExitPoint
                    End If
                Next
            End If

            tIdx = Array.IndexOf(AccountNameAR, pName.ToUpper)
            If (tIdx > -1) Then
                If Not pForceQuery Then
                    iList.Add(AccountsListOf.Item(tIdx))
                    GoTo ExitPoint
                End If
            End If

            If AccountsListOf.Count > 0 Then
                For Each tAcct In AccountsListOf
                    QBGetVal(tAcct.Name, stringVal, False, False, True)
                    If pName.ToUpper = stringVal Then
                        iList.Add(tAcct)
                        GoTo ExitPoint
                    End If
                Next
            End If

            tFn = "SELECT * FROM Account " + tSearchStatus + " FullyQualifiedName = '" + pName.Replace("'", "\'") + "' "
            tMaxResults = "1"
            tSearchStatus = " AND "
        ElseIf (pFullName <> "") Then
            ' The full name was upper-cased above, so the array search matches entries stored in
            ' upper case.
            tIdx = If(AccountFNAR Is Nothing, -1, Array.IndexOf(AccountFNAR, tFullName))
            If (tIdx > -1) Then
                If Not pForceQuery Then
                    iList.Add(AccountsListOf.Item(tIdx))
                    GoTo ExitPoint
                End If
            End If
            If AccountsListOf.Count > 0 Then
                For Each tAcct In AccountsListOf
                    stringVal = UCase(tAcct.FullyQualifiedName)
                    If stringVal = tFullName Then
                        iList.Add(tAcct)
                        GoTo ExitPoint
                    End If
                Next
            End If

            ' A full name in the form 'number · name' is split. For '1000 · Checking', pAccountNo
            ' becomes '1000 ' and the full name becomes ' Checking'; neither is trimmed.
            If pFullName.Contains("·") Then
                sAR2 = Split(pFullName, "·")
                pFullName = sAR2(1)
                pName = ""
                pAccountNo = sAR2(0)
            End If

            ' Both branches build the same query. With a colon, the full name is also copied into
            ' pName, which makes the result loop keep only exact full-name matches.
            If pFullName.Contains(":") Then
                sAR = Split(pFullName, ":")

                pName = pFullName
                tFn = "SELECT * FROM Account" + tSearchStatus + "FullyQualifiedName = '" + pFullName.Replace("'", "\'") + "' "
                tSearchStatus = " AND "
            Else
                tFn = "SELECT * FROM Account" + tSearchStatus + "FullyQualifiedName = '" + pFullName.Replace("'", "\'") + "' "
                tSearchStatus = " AND "
            End If

            If pName.Contains("·") Then
                sAR2 = Split(pName, "·")
                pFullName = sAR2(1)
                pName = ""
                pAccountNo = sAR2(0)
            End If
        ElseIf Not (String.IsNullOrEmpty(pName)) Then
            If pName.Contains(":") Then
                tIdx = Array.IndexOf(AccountFNAR, pName.ToUpper)
                If (tIdx > -1) Then
                    If Not pForceQuery Then
                        iList.Add(AccountsListOf.Item(tIdx))
                        GoTo ExitPoint
                    End If
                End If

                pFullName = pName
                sAR = Split(pName, ":")

                tFn = "SELECT * FROM Account" + "   MyWhereAnd = " And " Name = '" + sAR(sAR.Length - 1) + "' "
                tSearchStatus = " AND "
            Else
                tFn = "SELECT * FROM Account WHERE Name = '" + pName.Replace("'", "\'") + "' "
                tMaxResults = "1"
                tSearchStatus = " AND "
            End If

        ElseIf Not (String.IsNullOrEmpty(pAccountType)) Then

            tFn = "SELECT * FROM Account" + tSearchStatus + " AccountType = '" + pAccountType.Replace("'", "\'") + "' "
            tSearchStatus = " AND "
        ElseIf Not (String.IsNullOrEmpty(pName)) Then

            tFn = "SELECT * FROM Account" + tSearchStatus + "Name = '" + pName.Replace("'", "\'") + "' "
            tSearchStatus = " AND "
        Else
            tNonNull = True
        End If

        If tFn = "" AndAlso Not (String.IsNullOrEmpty(pAccountNo)) Then
        End If

        'Remember tFN is also used to query explicitly via sql.
        If Not (String.IsNullOrEmpty(pActiveStr)) Then
            If (pActiveStr.ToLower() = "true") Or (pActiveStr.ToLower() = "yes") Or (pActiveStr = "1") Then
                tFn = tFn + tSearchStatus + "Active = True "
                tSearchStatus = " AND "
            ElseIf (pActiveStr.ToLower() = "false") Or (pActiveStr.ToLower() = "no") Or (pActiveStr = "0") Then
                tFn = tFn + tSearchStatus + "Active = False "
                tSearchStatus = " AND "
            Else
                pOutReason = "Invalid Active " + pActiveStr
            End If
        End If

        If Not (String.IsNullOrEmpty(tMaxResults)) Then
            tFn = tFn + " MaxResults " + tMaxResults
        End If

        tCount = 0

        tCount = tCount + 1

        If (qboLst Is Nothing) Then
            ' qboLst is late-bound under Option Strict Off, so count and the loop below work on
            ' whatever collection the service returns.
            qboLst = svcA.ExecuteIdsQuery(tFn)
        End If

        ' An empty result from a number-only search is logged. tCount is 1 at this point, so the
        ' message is written in that case.
        If (qboLst Is Nothing) OrElse qboLst.count = 0 Then

            If pName = "" And Not (String.IsNullOrEmpty(pAccountNo)) AndAlso tCount < 2 Then
                tQBErr = "AB API Account Query Sub obj is not or empty pAccountNo=" + pAccountNo + " RetryCnt=" + CStr(tCount)
                fnDebug(tQBErr, 5, False, True, True, False, False)
            End If
        End If

        If Not (qboLst Is Nothing) Then

            ' A full load resets the arrays and counters, sized to the row count, before the rows
            ' are added back. AccountsListOf and AccountCollection aren't cleared, so rows already
            ' in them are skipped by key.
            If tNonNull Then
                CheckAccountBounds(True, qboLst.count, 20, -33, False, False, "")
            Else
                tIdx = tIdx
            End If

            tIdx = 0 ' ZERO BASED

            ' In number mode, tIdx goes below zero unless the row's full name is already in
            ' AccountsListOf. A row is returned only if its AcctNum equals the requested number.
            ' New rows go into the list and collection but not into the arrays.
            For Each tAcct In qboLst
                If tAccountNo <> "" Then
                    tIdx = tIdx - 1
                    QBGetVal(tAcct.AcctNum, stringVal, False, False, True)
                    tFullName = tAcct.FullyQualifiedName.ToUpper
                    If Not AccountsListOf Is Nothing Then
                        For tIdxP As Integer = 0 To AccountsListOf.Count - 1
                            If tFullName = AccountsListOf(tIdxP).FullyQualifiedName.ToUpper Then
                                tIdx = tIdxP
                                Exit For
                            End If
                        Next
                    End If

                    If (tAccountNo = stringVal) And stringVal <> "" Then
                        iList.Add(tAcct)

                        If tIdx < 0 Then
                            AccountsListOf.Add(tAcct)
                            AccountCollection.Add(tAcct, tAcct.FullyQualifiedName)
                        Else
                            tIdx = tIdx
                        End If
                    Else
                        tIdx = tIdx
                    End If

                Else
                    ' With a colon path, only the row whose full name matches (ignoring case) is
                    ' returned. Without one, every row is returned and cached once per full name.
                    ' Each row in this mode is passed to AddToAccountArrayFromObj.
                    If pName <> "" AndAlso pName.Contains(":") AndAlso tAcct.FullyQualifiedName.ToUpper = UCase(pName) Then
                        iList.Add(tAcct)

                        If tIdx < 0 Then
                            AccountsListOf.Add(tAcct)
                            AccountCollection.Add(tAcct, tAcct.FullyQualifiedName)
                        End If
                    ElseIf pName <> "" AndAlso pName.Contains(":") Then
                        tIdx = tIdx
                    Else
                        iList.Add(tAcct)
                        If Not AccountCollection.Contains(tAcct.FullyQualifiedName) Then
                            AccountsListOf.Add(tAcct)
                            AccountCollection.Add(tAcct, tAcct.FullyQualifiedName)
                        Else
                            tIdx = tIdx
                        End If
                    End If
                    If Not AddToAccountArrayFromObj(tAcct, True, False, pOutReason) Then
                        tIdx = tIdx
                    End If
                End If
            Next
        Else
            ' An empty full load still resets the arrays, leaving a single slot and counters at 0.
            If tNonNull Then
                CheckAccountBounds(True, 0, 20, -33, False, False, "")
            End If
        End If

        tIdx = iList.Count

        ' Results are appended to pCol in query order.
        If pDoCol Then

            If Not aIsNothingOrEmpty(iList, "") Then

                For Each tAcct In iList
                    pCol.Add(tAcct)
                Next
            End If
        End If

' Cache hits jump straight here, so they never reach pCol and the service isn't called.
ExitPoint:
        tFullName = DeliverMethodNoneCon
        If Not (iList Is Nothing) Then
            tFullName = " cnt=" + CStr(iList.Count)
        End If

        tQBErr = "AB API Account Query Sub Exit " + tFullName + " " + pOutReason + " Id=" + pId + " Name=" + pName + " FN=" + pFullName + " Num=" + pAccountNo
        fnDebug(tQBErr, 5, False, True, True, False, False)

        Return iList

' On error, Resume ExitPoint returns whatever iList held so far. In test mode, L chooses Resume,
' Resume Next, or leaving with Nothing.
EH:
        Ern = Err.Number
        Erd = Err.Description

        pOutReason = "AB API Account Query Sub Err=" + CStr(Ern) + " " + Erd

        If MyTesting Then
            L = 0
            Stop
            If L = 0 Then
                Resume
            End If
            If L = 1 Then
                Resume Next
            End If
            If L = 2 Then
                Exit Function
            End If
        End If

        pOutReason = pOutReason & tFn

        Resume ExitPoint

    End Function

    ''' <summary>
    ''' Removes spaces and upper-cases the text, then matches short or spelled-out names. For
    ''' example, 'Credit Card' becomes 'CREDITCARD' and gives CreditCard, and 'Other Current Income'
    ''' gives OtherIncome. Unknown text gives Bank and sets a reason.
    ''' </summary>
    Public Shared Function GetAccountTypeFromStr(ByVal pType As String, Optional ByRef pOutReason As String = "") As Intuit.Ipp.Data.AccountTypeEnum

        Dim pTypX As String

        pTypX = Trim(UCase(Replace(pType, " ", "")))
        If pTypX = "BANK" Then
            Return Intuit.Ipp.Data.AccountTypeEnum.Bank
        ElseIf pTypX = "INC" Or pTypX = "INCOME" Or pTypX = "SALES" Then
            Return Intuit.Ipp.Data.AccountTypeEnum.Income

        ElseIf pTypX = "EXP" Or pTypX = "EXPENSE" Or pTypX = "EXPENSES" Then
            Return Intuit.Ipp.Data.AccountTypeEnum.Expense

        ElseIf pTypX = "AR" Or pTypX = "ACCOUNTSRECEIVABLE" Then
            Return Intuit.Ipp.Data.AccountTypeEnum.AccountsReceivable

        ElseIf pTypX = "AP" Or pTypX = "ACCOUNTSPAYABLE" Then
            Return Intuit.Ipp.Data.AccountTypeEnum.AccountsPayable

        ElseIf pTypX = "COGS" Or pTypX = "COSTOFGOODSSOLD" Then
            Return Intuit.Ipp.Data.AccountTypeEnum.CostOfGoodsSold

        ElseIf pTypX = "CCARD" Or pTypX = "CC" Or pTypX = "CREDITCARD" Then
            Return Intuit.Ipp.Data.AccountTypeEnum.CreditCard

        ElseIf pTypX = "EQ" Or pTypX = "EQUITY" Then
            Return Intuit.Ipp.Data.AccountTypeEnum.Equity

        ElseIf pTypX = "FixedAsset".ToUpper Or pTypX = "FA" Or pTypX = "FIXASSET" Then
            Return Intuit.Ipp.Data.AccountTypeEnum.FixedAsset

        ElseIf pTypX = "LTLIAB" Or pTypX = "LongTermLiability".ToUpper Or pTypX = "LTL" Then
            Return Intuit.Ipp.Data.AccountTypeEnum.LongTermLiability

        ElseIf pTypX = "NP" Or pTypX = "NonPosting".ToUpper Then
            Return Intuit.Ipp.Data.AccountTypeEnum.NonPosting

        ElseIf pTypX = "OCASSET" Or pTypX = "OtherCurrentAsset".ToUpper Then
            Return Intuit.Ipp.Data.AccountTypeEnum.OtherCurrentAsset

        ElseIf pTypX = "OCLIAB" Or pTypX = "OtherCurrentLiability".ToUpper Or pTypX = "OCL" Then
            Return Intuit.Ipp.Data.AccountTypeEnum.OtherCurrentLiability
            ' INCOME/EXPENSE

        ElseIf pTypX = "OE" Or pTypX = "EXEXP" Or pTypX = "OtherExpense".ToUpper Then
            Return Intuit.Ipp.Data.AccountTypeEnum.OtherExpense

        ElseIf pTypX = "OI" Or pTypX = "EXINC" Or pTypX = "OtherCurrentIncome".ToUpper Or pTypX = "OCI" Or pTypX = "OtherIncome".ToUpper Then
            Return Intuit.Ipp.Data.AccountTypeEnum.OtherIncome

        ElseIf pTypX = "OASSET" Or pTypX = "OtherAsset".ToUpper Or pTypX = "OA" Then
            Return Intuit.Ipp.Data.AccountTypeEnum.OtherAsset
        Else
            pOutReason = "AccntType not found - bank used " & pType
            Return Intuit.Ipp.Data.AccountTypeEnum.Bank
        End If

    End Function

End Class
