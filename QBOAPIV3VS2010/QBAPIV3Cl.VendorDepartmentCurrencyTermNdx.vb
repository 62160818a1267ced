' Resolves a vendor, department, currency or payment term, given by name or by Id, to its index in
' the parallel in-memory arrays held by QBAPIV3Cl. When asked to, or on a cache miss, it falls
' back to a service query through the Intuit IPP SDK. Each function searches the cached Id,
' full-name and name arrays in turn, exact first and then case-insensitively. On a miss it calls
' the matching query routine and appends the first object returned, taking the new entry's index
' as the used count minus one. The count fields (VendorNdx, DepartmentNdx and so on) and the
' arrays are shared state that the add and bounds routines keep aligned. Results are an array
' index when found and negative codes otherwise, with a reason string handed back by reference.
Option Strict Off
Option Explicit On
Imports System.Collections.Generic
Imports System.Web.HttpUtility
Imports System.Security.Cryptography.X509Certificates

Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.LinqExtender
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.DataService

Imports DevDefined.OAuth.Consumer
Imports DevDefined.OAuth.Framework

Partial Public Class QBAPIV3Cl

    ''' <summary>
    ''' Returns the vendor's index into the Vendor*AR arrays, or a negative code: -20 for a blank
    ''' name, -1 for a cache miss with no query, and -9992999 when a query returns nothing. pOutId
    ''' and pOutSyncToken are filled from the arrays only for a non-negative result.
    ''' pOutVendorIfQueried is set only when pDoQueryAlways finds the vendor.
    ''' </summary>
    Public Shared Function GetVendorNdx(ByVal pName As String,
                Optional ByVal pDoQueryAlways As Boolean = False,
                Optional ByVal pDoQueryIfNotInNdx As Boolean = True,
                Optional ByRef pOutId As String = "",
                Optional ByRef pOutSyncToken As String = "",
                Optional ByRef pOutVendorIfQueried As Intuit.Ipp.Data.Vendor = Nothing,
                Optional pId As String = "",
                Optional ByRef pOutReason As String = "") As Integer
        Dim x As Integer
        Dim i1 As Integer
        Dim i5 As Integer
        Dim flg As String = ""
        Dim id As String
        Dim LastName As String
        Dim FirstName As String
        Dim MidName As String = ""
        Dim CoName As String = ""
        id = ""
        LastName = ""
        FirstName = ""
        On Error GoTo ErrorHandler
        Dim Temp1 As String
        Dim Lst1 As List(Of Intuit.Ipp.Data.Vendor) = Nothing
        ' -20 marks that no lookup has run yet; it is what a blank name returns, and the first
        ' IndexOf below overwrites it.
        i1 = -20
        pOutReason = ""

        ' The outputs are cleared up front, so a failed lookup leaves them empty rather than
        ' holding the caller's earlier values.
        pOutId = ""
        pOutSyncToken = ""
        pOutVendorIfQueried = Nothing

        fnDebug("Get Vendor Ndx " & pName & " " & pDoQueryAlways & " " & pDoQueryIfNotInNdx & " Vendor Ndx=" & QBAPIV3Cl.VendorNdx & " id=" & pId, E_DebugLevel.Debug_3_IMPORTANT, False, True, True, False, False)

        ' The upper-cased copy is used by the case-insensitive passes. pName itself keeps the
        ' caller's spelling, and that spelling is what the queries below send.
        Temp1 = UCase(pName)

        ' A blank name exits with -20 even when pId is supplied.
        If pName = "" Then
            pOutReason = "Blank Name"
            GoTo ExitFunction
        End If

        ' On first use the arrays are created through CheckVendorBounds, before any IndexOf runs
        ' on them.
        If VendorFNAR Is Nothing Then
            CheckVendorBounds(True, 20, 1000, -33, False, pOutReason)

        End If

        ' Search order is Id, exact full name, case-insensitive full name, exact name, upper-cased
        ' name, then case-insensitive name. The first hit wins.
        If pId <> "" Then
            i1 = Array.IndexOf(VendorIDAR, pId)
        End If
        ' This also runs after a failed Id lookup, so an unknown Id can still resolve by name.
        If i1 < 0 Then i1 = Array.IndexOf(VendorFNAR, pName)
        If i1 < 0 Then
            i5 = Array.IndexOf(VendorFNAR, Temp1)
        End If
        ' The scan stops at VendorNdx, so slots past the used count are never compared. Example:
        ' with a cached full name "Acme Supply" and pName "ACME SUPPLY", both exact lookups miss
        ' and this loop matches through UCase.
        If i1 < 0 Then
            For i5 = 0 To VendorNdx - 1
                If Temp1 = UCase(VendorFNAR(i5)) Then
                    i1 = i5
                    Exit For
                End If
            Next
        End If

        If i1 < 0 Then
            i1 = Array.IndexOf(VendorNameAR, pName)
        End If
        If i1 < 0 Then
            i1 = Array.IndexOf(VendorNameAR, Temp1)
        End If
        If i1 < 0 Then
            For i5 = 0 To VendorNdx - 1
                If UCase(VendorNameAR(i5)) = Temp1 Then
                    i1 = i5
                    Exit For
                End If
            Next
        End If
        ' With pDoQueryAlways the service is queried even on a cache hit, by name and Id. An empty
        ' result replaces any cached index with -9992999.
        If pDoQueryAlways Then
            Lst1 = QBAPIVendorQuerySub(pName, pId, "", "", "", "", pOutReason)

            If aIsNothingOrEmpty(Lst1, "") Then
                i1 = -9992999
                pOutReason = "Not Found "

                GoTo ExitFunction
            End If
            ' Only the first match is kept; any further entries in the list are ignored.
            pOutVendorIfQueried = Lst1(0)
        End If
        ' On a cache miss with pDoQueryIfNotInNdx False, control falls through to the exit with -1
        ' and the outputs stay empty.
        If i1 < 0 Then
            If pDoQueryIfNotInNdx Then
                ' The query is by name only. The added vendor is taken to sit in the last used
                ' slot, VendorNdx - 1, which holds when AddVendorToArray appends and advances
                ' VendorNdx. That slot is marked confirmed.
                Lst1 = QBAPIVendorQuerySub(pName, Nothing, "", "", "", "", pOutReason)
                If aIsNothingOrEmpty(Lst1, "") Then
                    i1 = -9992999
                    GoTo ExitFunction
                End If
                If Not AddVendorToArray(Lst1(0), True, True, i1, pOutReason) Then
                    pOutReason = "Could not add vendor to array " & pName & " " & pOutReason
                    GoTo ExitFunction
                End If
                i1 = VendorNdx - 1
                VendorConfirmedAR(i1) = True
                GoTo ExitFunction
            End If


        Else
            ' On a cache hit where pDoQueryAlways fetched a fresh copy, the copy is passed back to
            ' AddVendorToArray together with the index. A failure there is not reported, and the
            ' entry is marked confirmed either way.
            If Not aIsNothingOrEmpty(Lst1, "") Then
                If Not AddVendorToArray(Lst1(0), True, True, i1, pOutReason) Then
                    i5 = i5
                End If
            End If
            VendorConfirmedAR(i1) = True
        End If
ExitFunction:
        ' The Id and sync token come from the cached arrays, not from the queried object.
        If i1 > -1 Then
            pOutId = VendorIDAR(i1)
            pOutSyncToken = VendorSyncTokenAR(i1)
        End If
        fnDebug("Get Vendor Ndx exit " & i1 & " " & pOutReason, E_DebugLevel.Debug_3_IMPORTANT, False, True, True, False, False)
        Return i1

' Unexpected errors land here. Under MyTesting, execution stops in the debugger and L picks Resume
' (retry the line), Exit Function, or Resume Next. Otherwise the error is reported through
' DoErrorsNoReturn and the index reached so far is returned, with the message in pOutReason.
ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Get Vendor Ndx Err=" & Ern & " " & Erd
        If MyTesting Then
            L = 0
            Stop
            If L = 0 Then Resume
            If L = 1 Then Exit Function
            If L = 2 Then Resume Next
        End If
        pOutReason = Msg
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Return i1
    End Function

    ''' <summary>
    ''' Returns the department's index into the Department*AR arrays; a blank name is accepted when
    ''' pId is given. Results: the index, -20 when both name and Id are blank or the arrays cannot
    ''' be created, -1 for a miss or a failed query or add, and -500 when pDoQueryAlways finds
    ''' nothing.
    ''' </summary>
    Public Shared Function GetDepartmentNdx(ByVal pName As String,
             Optional pId As String = "", Optional ByVal pDoQueryAlways As Boolean = False,
             Optional ByVal pDoQueryIfNotInNdx As Boolean = True,
             Optional ByRef pOutReason As String = "") As Integer
        Dim i1 As Integer
        Dim x As Integer

        Dim flg As String = ""
        Dim id As String
        Dim LastName As String
        Dim FirstName As String
        Dim MidName As String = ""
        Dim CoName As String = ""
        id = ""
        LastName = ""
        FirstName = ""
        On Error GoTo ErrorHandler

        Dim Lst1 As List(Of Intuit.Ipp.Data.Department) = Nothing

        i1 = -20
        pOutReason = ""


        fnDebug("Get Department Ndx " & pName & " " & pDoQueryAlways & " " & pDoQueryIfNotInNdx, E_DebugLevel.Debug_3_IMPORTANT, False, True, True, False, False)
        If pName = "" AndAlso pId = "" Then
            pOutReason = "Blank Name"
            GoTo ExitFunction
        End If

        ' Creates the arrays on first use. If they are still Nothing afterwards, the call exits
        ' with -20.
        If DepartmentFNAR Is Nothing Then
            CheckDepartmentBounds(True, 10, 10, -33, False, False, "")
        End If

        If DepartmentFNAR Is Nothing Then
            pOutReason = "Array is nothing "
            GoTo ExitFunction
        End If
        ' The Id path queries only on a miss and ignores pDoQueryAlways. A cached Id returns its
        ' index with no service call.
        If pId <> "" Then
            i1 = Array.IndexOf(DepartmentIDAR, pId)
            If i1 < 0 Then
                If pDoQueryIfNotInNdx Then
                    ' Queries by both name and Id, and appends the first result as entry
                    ' DepartmentNdx - 1.
                    Lst1 = QBAPIDepartmentQuerySub(pName, pId, "", "", Nothing, pOutReason)
                    If aIsNothingOrEmpty(Lst1, "") Then
                        i1 = -1
                        GoTo ExitFunction
                    End If
                    If Not AddDepartmentToARFromObj(Lst1(0), True, pOutReason) Then
                        i1 = -1
                        GoTo ExitFunction
                    End If
                    i1 = DepartmentNdx - 1
                End If

            End If
        Else
            ' On the name path, an exact hit in DepartmentFNAR (or later in DepartmentNameAR)
            ' carries on to the refresh and final scan below. A case-insensitive hit jumps
            ' straight to the exit, so pDoQueryAlways refreshes the sync token only after an exact
            ' hit.
            i1 = Array.IndexOf(DepartmentFNAR, pName)
            If i1 < 0 Then
                ' pName is upper-cased in place from here on. The later DepartmentNameAR lookup
                ' and every query below therefore use the upper-case name.
                pName = UCase(pName)
                For x = 0 To DepartmentFNAR.Length - 1
                    If pName = UCase(DepartmentFNAR(x)) Then
                        i1 = x
                        GoTo ExitFunction
                    End If
                Next
            End If
            If i1 < 0 Then
                i1 = Array.IndexOf(DepartmentNameAR, pName)
            End If
            If i1 < 0 Then
                For x = 0 To DepartmentNameAR.Length - 1
                    If pName = UCase(DepartmentNameAR(x)) Then
                        i1 = x
                        GoTo ExitFunction
                    End If
                Next
            End If
            ' With pDoQueryAlways, an empty query result returns -500 even for a cached entry.
            ' Otherwise a found entry takes the service's current SyncToken.
            If pDoQueryAlways Then
                Lst1 = QBAPIDepartmentQuerySub(pName, Nothing, "", "", Nothing, pOutReason)
                If aIsNothingOrEmpty(Lst1, "") Then
                    i1 = -500
                    GoTo ExitFunction
                End If

                If i1 > -1 Then
                    DepartmentSyncTokenAR(i1) = Lst1(0).SyncToken
                End If
            End If
            ' The final pass covers the used slots only. A name match in DepartmentNameAR replaces
            ' i1. On the last slot with nothing found, the service is queried and the result
            ' appended. Example: with DepartmentNdx = 3 and no match, x = 0 and 1 only compare,
            ' and x = 2 issues the query; after the add, i1 = 2. With DepartmentNdx = 0 the loop
            ' body never runs, so no query is made and i1 stays -1.
            flg = UCase(pName)
            For x = 0 To DepartmentNdx - 1
                If flg = UCase(DepartmentNameAR(x)) Then
                    i1 = x
                    Exit For
                ElseIf i1 < 0 AndAlso x = DepartmentNdx - 1 Then
                    If pDoQueryIfNotInNdx Then

                        Lst1 = QBAPIDepartmentQuerySub(pName, Nothing, "", "", Nothing, pOutReason)
                        If aIsNothingOrEmpty(Lst1, "") Then
                            i1 = -1
                            Exit For
                        End If
                        If Not AddDepartmentToARFromObj(Lst1(0), True, pOutReason) Then
                            i1 = -1
                            Exit For
                        End If
                        i1 = DepartmentNdx - 1
                        Exit For
                    End If

                End If
            Next
        End If

ExitFunction:

        fnDebug("Get Department Ndx exit " & i1 & " " & pOutReason, E_DebugLevel.Debug_3_IMPORTANT, False, True, True, False, False)

        Return i1
' Handled as in the vendor lookup, except that L = 1 resumes at the next line and L = 2 returns
' -32.
ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Get Department Ndx Err=" & Ern & " " & Erd
        If MyTesting Then
            L = 0
            Stop
            If L = 0 Then Resume
            If L = 1 Then Resume Next
            If L = 2 Then Return -32
        End If
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Return i1
    End Function


    ''' <summary>
    ''' Follows the department lookup with three differences. A blank name exits with -20 even when
    ''' pId is given. The arrays are not created here. The Id path is a cache lookup only.
    ''' </summary>
    Public Shared Function GetCurrencyNdx(ByVal pName As String,
             Optional pId As String = "",
             Optional ByVal pDoQueryAlways As Boolean = False,
             Optional ByVal pDoQueryIfNotInNdx As Boolean = True,
             Optional ByRef pOutReason As String = "") As Integer
        Dim i1 As Integer
        Dim x As Integer

        Dim flg As String = ""
        Dim id As String
        Dim LastName As String
        Dim FirstName As String
        Dim MidName As String = ""
        Dim CoName As String = ""
        id = ""
        LastName = ""
        FirstName = ""
        On Error GoTo ErrorHandler

        Dim Lst1 As List(Of Intuit.Ipp.Data.Currency) = Nothing

        i1 = -20
        pOutReason = ""

        fnDebug("Get Currency Ndx " & pName & " " & pDoQueryAlways & " " & pDoQueryIfNotInNdx, E_DebugLevel.Debug_3_IMPORTANT, False, True, True, False, False)
        If pName = "" Then
            pOutReason = "Blank Name"
            GoTo ExitFunction
        End If

        ' The currency arrays must already be built before this call; if CurrencyFNAR is Nothing,
        ' the result is -20.
        If CurrencyFNAR Is Nothing Then
            pOutReason = "Array is nothing "
            GoTo ExitFunction
        End If

        ' An Id missing from CurrencyIDAR returns -1, with no name match and no query.
        If pId <> "" Then
            i1 = Array.IndexOf(CurrencyIDAR, pId)


        Else
            ' As for departments, only an exact hit reaches the pDoQueryAlways refresh and the
            ' final scan; a case-insensitive hit exits at once, after pName has been upper-cased.
            i1 = Array.IndexOf(CurrencyFNAR, pName)
            If i1 < 0 Then
                pName = UCase(pName)
                For x = 0 To CurrencyFNAR.Length - 1
                    If pName = UCase(CurrencyFNAR(x)) Then
                        i1 = x
                        GoTo ExitFunction
                    End If
                Next
            End If
            If i1 < 0 Then
                i1 = Array.IndexOf(CurrencyNameAR, pName)
            End If
            If i1 < 0 Then
                For x = 0 To CurrencyNameAR.Length - 1
                    If pName = UCase(CurrencyNameAR(x)) Then
                        i1 = x
                        GoTo ExitFunction
                    End If
                Next
            End If
            ' An empty query result gives -500. A cached entry otherwise takes the current
            ' SyncToken from the first result.
            If pDoQueryAlways Then

                Lst1 = QBAPICurrencyQuerySub(pName, Nothing, "", "", Nothing, pOutReason)
                If aIsNothingOrEmpty(Lst1, "") Then
                    i1 = -500
                    GoTo ExitFunction
                End If
                If i1 > -1 Then
                    CurrencySyncTokenAR(i1) = Lst1(0).SyncToken
                End If

            End If
            flg = UCase(pName)
            ' On the last used slot with no match, the upper-cased name is queried and appended
            ' through AddCurrencyToARFromObj, giving index CurrencyNdx - 1. With CurrencyNdx = 0
            ' no query is made.
            For x = 0 To CurrencyNdx - 1
                If flg = UCase(CurrencyNameAR(x)) Then
                    i1 = x
                    Exit For
                ElseIf i1 < 0 AndAlso x = CurrencyNdx - 1 Then
                    If pDoQueryIfNotInNdx Then
                        Lst1 = QBAPICurrencyQuerySub(pName, Nothing, "", "", Nothing, pOutReason)
                        If aIsNothingOrEmpty(Lst1, "") Then
                            i1 = -1
                            Exit For
                        End If
                        If Not AddCurrencyToARFromObj(Lst1(0), True, True, pOutReason) Then
                            i1 = -1
                            Exit For
                        End If
                        i1 = CurrencyNdx - 1
                        Exit For
                    End If

                End If
            Next
        End If

ExitFunction:

        fnDebug("Get Currency Ndx exit " & i1 & " " & pOutReason, E_DebugLevel.Debug_3_IMPORTANT, False, True, True, False, False)

        Return i1
' Under MyTesting, L = 2 returns -32. Otherwise the error is reported and the current index
' returned.
ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Get Currency Ndx Err=" & Ern & " " & Erd
        If MyTesting Then
            L = 0
            Stop
            If L = 0 Then Resume
            If L = 1 Then Resume Next
            If L = 2 Then Return -32
        End If
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Return i1
    End Function
    ''' <summary>
    ''' Returns the term's index into the Term*AR arrays. pOutInTermsId is read as an Id to look up
    ''' and is not written here. Results: -20 when both are blank or TermNameAR is Nothing, -1 for
    ''' an unknown Id (with a reason), -500 when pDoQueryAlways finds nothing, and -3 when appending
    ''' a queried term fails.
    ''' </summary>
    Public Shared Function GetTermNdx(ByVal pName As String,
              Optional ByRef pOutInTermsId As String = "",
              Optional ByVal pDoQueryAlways As Boolean = False,
              Optional ByVal pDoQueryIfNotInNdx As Boolean = True,
              Optional ByRef pOutReason As String = "") As Integer
        Dim i As Integer
        Dim i1 As Integer
        Dim flg As String = ""
        Dim x As Integer
        Dim sName As String
        Dim sId As String
        Dim id As String
        Dim LastName As String
        Dim FirstName As String
        Dim MidName As String = ""
        Dim CoName As String = ""
        id = ""
        LastName = ""
        FirstName = ""
        On Error GoTo ErrorHandler
        Dim Temp1 As String
        Dim Lst1 As List(Of Intuit.Ipp.Data.Term) = Nothing

        i1 = -20
        pOutReason = ""

        fnDebug("Get Term Ndx " & pName & "/" & pOutInTermsId & " " & pDoQueryAlways & " " & pDoQueryIfNotInNdx, E_DebugLevel.Debug_3_IMPORTANT, False, True, True, False, False)
        If pName = "" AndAlso pOutInTermsId = "" Then
            pOutReason = "Blank Name and id"
            GoTo ExitFunction
        End If

        If TermNameAR Is Nothing Then
            pOutReason = "Array is nothing "
            GoTo ExitFunction
        End If

        ' A cached Id skips the name search and goes straight to DoQuery. An unknown Id stops here
        ' without querying.
        If pOutInTermsId <> "" Then
            i1 = Array.IndexOf(TermIDAR, pOutInTermsId)
            If i1 > -1 Then
                GoTo DoQuery
            Else
                pOutReason = "Term ID (" & pOutInTermsId & ") not found"
                GoTo ExitFunction
            End If
        End If

        ' On the name path, the upper-cased name is looked up exactly first. Then every slot up to
        ' TermNameAR.Length is compared case-insensitively. A scan hit exits at once, so only an
        ' exact hit or a miss reaches DoQuery.
        i1 = Array.IndexOf(TermNameAR, pName.ToUpper)
        If i1 < 0 Then
            pName = UCase(pName)
            For i = 0 To TermNameAR.Length - 1
                If pName = UCase(TermNameAR(i)) Then
                    i1 = i
                    GoTo ExitFunction
                End If

            Next
        End If
        If i1 < 0 Then
            i1 = Array.IndexOf(TermNameAR, pName)
        End If
        If i1 < 0 Then
            For i = 0 To TermNameAR.Length - 1
                If pName = UCase(TermNameAR(i)) Then
                    i1 = i
                    GoTo ExitFunction
                End If
            Next
        End If

DoQuery:
        ' With pDoQueryAlways, the query uses both name and Id. An empty result gives -500; a
        ' cached entry otherwise takes the current SyncToken.
        If pDoQueryAlways Then

            Dim xInTerms As Term = Nothing
            Lst1 = QBAPITermQuerySub(pName, pOutInTermsId, xInTerms, pOutReason)

            If aIsNothingOrEmpty(Lst1, "") Then
                i1 = -500
                GoTo ExitFunction
            End If

            If i1 > -1 Then
                TermSyncTokenAR(i1) = Lst1(0).SyncToken
            End If
        End If

        flg = UCase(pName)
        ' For name lookups, a name match over the used slots replaces i1. On the last slot with no
        ' match, the service is queried and the first result appended. If that add fails, i1
        ' becomes -3, and the loop ends whatever RetB holds.
        If pOutInTermsId = "" Then
            For x = 0 To TermNdx - 1
                If pOutInTermsId <> "" Then
                    i1 = Array.IndexOf(TermIDAR, pOutInTermsId)
                Else
                    If flg = UCase(TermNameAR(x)) Then
                        i1 = x
                        Exit For
                    End If
                End If
                If i1 < 0 AndAlso x = TermNdx - 1 Then
                    If pDoQueryIfNotInNdx Then
                        Dim xInTerms As Term = Nothing

                        Lst1 = QBAPITermQuerySub(pName, Nothing, xInTerms, pOutReason)

                        If aIsNothingOrEmpty(Lst1, "") Then
                            i1 = -1
                            Exit For
                        End If
                        If Not AddToTermArrayFromObj(Lst1(0), True, True, pOutReason) Then
                            i1 = -3
                            If RetB = MsgBoxResult.Cancel Then
                                Exit For
                            End If
                        Else
                            i1 = TermNdx - 1
                        End If
                        Exit For
                    End If
                End If
            Next
        Else
            ' For Id lookups, Lst1 is set only when pDoQueryAlways ran and returned results. The
            ' fresh term is then handed to AddToTermArrayFromObj, and a failed add turns the
            ' cached index into -3.
            If Lst1 IsNot Nothing Then
                If Not AddToTermArrayFromObj(Lst1(0), True, True, pOutReason) Then
                    i1 = -3
                    If RetB <> MsgBoxResult.Cancel Then

                    End If
                End If

            End If
        End If


ExitFunction:
        fnDebug("Get Term Ndx exit " & i1 & " " & pOutReason & " Name=" & pName & " Out In Terms Id=" & pOutInTermsId, E_DebugLevel.Debug_3_IMPORTANT, False, True, True, False, False)

        Return i1

' Under MyTesting, the debugger stops and L picks retry, next line, or a return of -32. Otherwise
' the error is reported and the current index returned, with the message in pOutReason.
ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Get Term Ndx Err=" & Ern & " " & Erd
        If MyTesting Then
            L = 0
            Stop
            If L = 0 Then Resume
            If L = 1 Then Resume Next
            If L = 2 Then Return -32
        End If
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Return i1
    End Function

End Class
