' Maintains the in-memory account cache. This is a set of parallel arrays sharing one index (full
' name, leaf name, number, id, sync token, type, description and others), with AccountNdx counting
' the used slots, plus AccountsListOf and AccountCollection holding the Account objects.
' CheckAccountBounds allocates, grows or releases all the arrays together, so one index stays
' valid across them. GetAccountNdx turns an id, full name, leaf name or account number into an
' array index; it searches the arrays, then the collection, and queries the service through
' QBAPIAccountQuerySub when allowed. AddVendorToArray fills the vendor arrays from a Vendor object
' in the same way.
Imports System.IO
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.LinqExtender
Imports Intuit.Ipp.QueryFilter
Imports System.Runtime.InteropServices

Imports System.Web
Imports DevDefined.OAuth.Consumer
Imports DevDefined.OAuth.Framework
Imports System.Xml.Serialization
Partial Public Class QBAPIV3Cl

    ' Local Account Array
    ' Local Vendor Array
    

    Public Shared Function CheckAccountBounds(Optional ByRef pNew As Boolean = False _
            , Optional ByRef pInitVal As Integer = 50 _
            , Optional ByRef pIncrVal As Integer = 20 _
            , Optional ByRef pVal As Integer = -33 _
            , Optional ByRef pForceReDim As Boolean = False _
            , Optional ByVal pMakeNothing As Boolean = False _
            , Optional ByRef pOutReason As String = "") As Boolean
        ' Returns True once the arrays are ready and False after reporting an error. pVal is the
        ' highest index the caller needs; a negative value means the current AccountNdx.
        Dim lNewBounds As Integer
        '
        ' 1-3-14  setting to nothing used to throw error - .net change? - so implemented makenothing param. usage.
        Dim lReason As String = ""
        Dim lVal As Integer
        lVal = pVal
        On Error GoTo ErrorHandler
        If (lVal < 0) Then lVal = AccountNdx
        If lVal < 0 Then
        End If
        ' The object list and the collection are created when missing, but unlike the arrays they
        ' are never cleared here.
        If AccountCollection Is Nothing Then AccountCollection = New Collection
        If AccountsListOf Is Nothing Then AccountsListOf = New List(Of Account)
        ' A fresh start (pNew, or arrays never allocated) sets every counter to 0 and reallocates
        ' every array with upper bound pInitVal, discarding old contents. The default gives 51
        ' slots.
        If pNew = True OrElse AccountNameAR Is Nothing Then
            AccountNdx = 0
            AccountBanksNdx = 0 : AccountAPsNdx = 0 : AccountARsNdx = 0 : AccountCreditCardsNdx = 0
            lNewBounds = pInitVal
            ReDim AccountFNAR(lNewBounds)
            ReDim AccountNameAR(lNewBounds)
            ReDim AccountNumAR(lNewBounds)
            ReDim AccountIDAR(lNewBounds)
            ReDim AccountSyncTokenAR(lNewBounds)
            ReDim AccountARsAR(lNewBounds)
            ReDim AccountAPsAR(lNewBounds)
            ReDim AccountBanksAR(lNewBounds)
            ReDim AccountCreditCardsAR(lNewBounds)
            ReDim AccountTypeAR(lNewBounds)
            ReDim AccountTypeStrAR(lNewBounds)
            ReDim AccountSubTypeStrAR(lNewBounds)
            ReDim AccountDescAR(lNewBounds)
        ElseIf pForceReDim Then
            ' A forced resize sets every array to upper bound lVal and keeps the existing
            ' contents. A value of 0 or less leaves the arrays as they are.
            lNewBounds = lVal
            If lNewBounds <= 0 Then
                lNewBounds = AccountIDAR.Length - 1
            Else
                ReDim Preserve AccountFNAR(lNewBounds)
                ReDim Preserve AccountNameAR(lNewBounds)
                ReDim Preserve AccountNumAR(lNewBounds)
                ReDim Preserve AccountIDAR(lNewBounds)
                ReDim Preserve AccountSyncTokenAR(lNewBounds)
                ReDim Preserve AccountARsAR(lNewBounds)
                ReDim Preserve AccountAPsAR(lNewBounds)
                ReDim Preserve AccountBanksAR(lNewBounds)
                ReDim Preserve AccountCreditCardsAR(lNewBounds)
                ReDim Preserve AccountTypeAR(lNewBounds)
                ReDim Preserve AccountTypeStrAR(lNewBounds)
                ReDim Preserve AccountSubTypeStrAR(lNewBounds)
                ReDim Preserve AccountDescAR(lNewBounds)
            End If
        ElseIf (lVal >= UBound(AccountNameAR)) Then
            lNewBounds = lVal + pIncrVal
            ' A negative increment would shrink the arrays below the needed index, so the new size
            ' is at least lVal.
            If lVal > lNewBounds Then lNewBounds = lVal
            ' A size of 0 or less, such as lVal 0 with increment 0, becomes 100.
            If lNewBounds <= 0 Then lNewBounds = 100
            ReDim Preserve AccountFNAR(lNewBounds)
            ReDim Preserve AccountNameAR(lNewBounds)
            ReDim Preserve AccountNumAR(lNewBounds)
            ReDim Preserve AccountIDAR(lNewBounds)
            ReDim Preserve AccountSyncTokenAR(lNewBounds)

            ReDim Preserve AccountARsAR(lNewBounds)
            ReDim Preserve AccountAPsAR(lNewBounds)
            ReDim Preserve AccountBanksAR(lNewBounds)
            ReDim Preserve AccountCreditCardsAR(lNewBounds)
            ReDim Preserve AccountTypeAR(lNewBounds)
            ReDim Preserve AccountTypeStrAR(lNewBounds)
            ReDim Preserve AccountSubTypeStrAR(lNewBounds)
            ReDim Preserve AccountDescAR(lNewBounds)
        End If
        ' This release runs after whichever branch above was taken, so the arrays end up Nothing.
        ' The counters keep their values.
        If pMakeNothing Then
            AccountFNAR = Nothing
            AccountNameAR = Nothing
            AccountNumAR = Nothing
            AccountDescAR = Nothing
            AccountIDAR = Nothing
            AccountSyncTokenAR = Nothing
            AccountARsAR = Nothing
            AccountAPsAR = Nothing
            AccountBanksAR = Nothing
            AccountCreditCardsAR = Nothing
            AccountTypeAR = Nothing
            AccountTypeStrAR = Nothing
            AccountSubTypeStrAR = Nothing
            ThisAccntNdx = -999
        End If
        CheckAccountBounds = True
        Exit Function
' In test mode, execution stops in the debugger with L set to 0, so Resume retries the failing
' line unless L is changed to 1 (skip the line) or 2 (return False).
ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Check Item X Bounds Err=" & Ern & " " & Erd
        If MyTesting = True Then
            L = 0
            Stop
            If L = 0 Then Resume
            If L = 1 Then Resume Next
            If L = 2 Then Return False
        End If
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Return False
    End Function
 
    Public Shared Function GetAccountNdx(ByVal pName As String _
        , Optional ByVal pDoQueryAlways As Boolean = False _
        , Optional ByVal pId As String = "" _
        , Optional ByVal pDoQueryIfNotInNdx As Boolean = True _
        , Optional ByVal pAccntNum As String = "" _
        , Optional ByVal pType As AccountTypeEnum = CType(-3, AccountTypeEnum) _
        , Optional ByVal pAddIfNot As Boolean = False _
        , Optional ByVal pTypeAdd As AccountTypeEnum = AccountTypeEnum.Bank _
        , Optional ByVal pSubNameLookup As Boolean = True _
        , Optional ByRef pOutId As String = "" _
        , Optional ByRef pOutSyncToken As String = "" _
        , Optional ByRef pOutAccount As Account = Nothing _
        , Optional ByVal pActiveStr As String = "true" _
        , Optional ByRef pOutReason As String = "") As Integer
        ' A negative result means not found. It is -20 when the search was cut short (blank name,
        ' or no arrays and no query allowed), -1 when an array search missed, and -500 when the
        ' service query came back empty.
        Dim lAccount As Account

        ' Returns the index of the Local Account Array based on the name of the Account
        ' If the name is not in the Array - if pDoQueryIfNotInNdx is true - a query is done to see if it exists in QB.
        ' If the Account is not found a negative index is returned.
        '
        ' If the pDoQueryAlways is True a query is always done in QB
        '
        ' 8/25/11
        ' The collection AccountCollection holds QB Account objects that have been looked up - keyed by name
        ' They are also kept in AccountName array.
        '
        ' Name Space Search
        '
        ' Uses : for multiple levels of sub items
        '
        ' 10/21/10
        ' Returns the found QB Id and SyncToken
        ' Does the Query if not in the Ndx if doQueryIfNotInNdx is True (The default)
        '
        ' 7/18/12
        ' Added active string to use when query is done
        '
        Dim lNs() As String
        Dim lNsLastItem() As String
        Dim lNsAcctNum As String
        Dim lNsName As String
        Dim lReason As String
        Dim lNdx As Integer
        Dim lTmp As Integer
        Dim lUCaseName As String = ""
        Dim lUcaseFullName As String = ""
        Dim lNameNoSpaces As String
        Dim lNameNoSpaceUCASE As String
        Dim XContinheckToadd As String
        Dim lStatus As Integer
        Dim lVnd As Account
        Dim lV As List(Of Account)

        lReason = ""
        lNsAcctNum = ""
        lNsName = ""
        lNdx = -20
        On Error GoTo ErrorHandler
        lStatus = -4
        lV = Nothing
        lNs = Nothing
        lNsLastItem = Nothing
        pName = Trim(pName)
        ' Keeps the trimmed, upper-cased original name before the '·' parsing and upper-casing
        ' below change pName.
        lNameNoSpaceUCASE = UCase(pName)
        pOutReason = ""
        pOutId = ""
        pOutSyncToken = ""
        pOutAccount = Nothing
        fnDebug("Get Account Ndx " & pName & " " & pDoQueryAlways & " " & pDoQueryIfNotInNdx, 5, False, True, True, False, False)
NsDone:
        ' A blank name returns -20 even when an id is given, because this test comes first.
        If pName = "" Then
            pOutReason = "Blank Name"
            GoTo NsX
        End If
        If AccountFNAR Is Nothing AndAlso Not pDoQueryAlways AndAlso Not pDoQueryIfNotInNdx Then
            fnDebug("Get Account Ndx ARs are nothing ", 5, False, True, True, False, False)
            GoTo NsX
        End If
        ' An id is looked up only in AccountIDAR and never triggers a query, because the jump goes
        ' straight to the exit.
        If pId <> "" Then
            lNdx = Array.IndexOf(AccountIDAR, pId)
            If lNdx < 0 Then
                pOutReason = "Id not found " & pId
            End If
            GoTo NsX
        End If
        '
        ' Account number is optional but if a value finds it in arrays.
        '
        ' Check if path passed in
        '
        ' Check using string array
        lNsAcctNum = Trim(pAccntNum)

        ' A last segment in the form 'number · name' is split. For 'Assets:1000 · Checking', the
        ' pieces are {'1000 ', ' Checking'} and lTmp = (2-1)/2 = 0.5, which rounds to 0. The
        ' number becomes '1000' and pName becomes 'Checking'.
        If pName.Contains("·") Then
            lNs = Split(pName, ":", , CompareMethod.Binary)
            If lNs(UBound(lNs)).Contains("·") Then
                lNsLastItem = Split(lNs(UBound(lNs)), "·", , CompareMethod.Binary)
                lTmp = (lNsLastItem.Length - 1) / 2
                lNsAcctNum = lNsLastItem(lTmp).Trim
                pName = lNsLastItem(lTmp + 1).Trim
            End If
        End If
        ' This second pass takes the first '·' piece as the number, which equals the value found
        ' above when there is a single '·'.
        If Not lNs Is Nothing AndAlso lNs.Length > 0 Then
            If lNs(lNs.Length - 1).Contains("·") Then
                lNsLastItem = Split(lNs(UBound(lNs)), "·", , CompareMethod.Binary)
                lNsAcctNum = Trim(lNsLastItem(0))
            End If
        End If
        ' With a number, only AccountNumAR is searched: first exactly, then against upper-cased
        ' entries, and only once AccountNdx is above 0. The name searches are skipped.
        If lNsAcctNum <> "" Then
            ' This searches in Account NUM array
            If AccountNumAR IsNot Nothing AndAlso AccountNdx > 0 Then
                lNdx = Array.IndexOf(AccountNumAR, lNsAcctNum)
                If lNdx > -1 Then
                    GoTo NsX
                End If
                lUCaseName = lNsAcctNum
                For lStatus = 0 To AccountNdx - 1
                    If lUCaseName = UCase(AccountNumAR(lStatus)) Then
                        lNdx = lStatus
                        Exit For
                    End If
                Next
            End If
        Else
            '
            ' Standard name search
            '
            ' See if it exists in the current array 
            If AccountFNAR Is Nothing Then
                ' Missing arrays are allocated empty. The call goes on to a query only if one of
                ' the query options allows it.
                pOutReason = "Account FN AR is nothing "
                CheckAccountBounds(True)
                If Not pDoQueryAlways AndAlso Not pDoQueryIfNotInNdx Then
                    GoTo NsX
                End If
            Else
                ' The search order is: exact full name, full name ignoring case, leaf name (with
                ' pSubNameLookup), the collection, then the number array. The loops scan only the
                ' first AccountNdx slots.
                lNdx = Array.IndexOf(AccountFNAR, pName)
                If lNdx < 0 Then
                    ' pName stays upper-cased from here on, so the later searches and the service
                    ' query use that form.
                    pName = UCase(pName)
                    For lStatus = 0 To AccountNdx - 1
                        If pName = UCase(AccountFNAR(lStatus)) Then
                            lNdx = lStatus
                            GoTo FoundNewX
                        End If
                    Next
                    lStatus = -122
                End If
                ' Leaf-name matching lets 'Checking' find 'Assets:Checking'. When two accounts
                ' share a leaf name, the lowest index wins.
                If pSubNameLookup Then
                    If lNdx < 0 Then
                        lNdx = Array.IndexOf(AccountNameAR, pName)
                    End If
                    If lNdx < 0 Then
                        For lStatus = 0 To AccountNdx - 1
                            If pName = UCase(AccountNameAR(lStatus)) Then
                                lNdx = lStatus
                                GoTo FoundNewX
                            End If
                        Next
                        lStatus = -123
                    End If
                End If
                ' The collection can hold accounts not yet in the arrays. A hit is mapped to an
                ' index by id, which gives -1 if that id isn't in AccountIDAR.
                If lNdx < 0 Then
                    ' look in collecction
                    lUCaseName = UCase(pName)
                    lTmp = 0
                    For Each lAccount In AccountCollection
                        If lUCaseName = lAccount.FullyQualifiedName.ToUpper Then
                            lNdx = Array.IndexOf(AccountIDAR, lAccount.Id)
                            GoTo FoundNewX
                        End If
                        lTmp = lTmp + 1
                    Next
                End If
                ' Not found in the Qb Array
                If lNdx < 0 Then
                    ' As a last resort, the name itself is tried as an account number: first
                    ' exactly, then as the upper-cased original name.
                    lNdx = Array.IndexOf(AccountNumAR, pName)
                    If lNdx < 0 Then
                        For lStatus = 0 To AccountNdx - 1
                            If lNameNoSpaceUCASE = AccountNumAR(lStatus) Then
                                lNdx = lStatus
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If
        End If

        ' Still not found - Does a query on Name if Requested
FoundNewX:
        ' Hits found by the loops jump here too, so a local hit is queried again only with
        ' pDoQueryAlways. A miss is queried when pDoQueryIfNotInNdx allows it. Only the first
        ' returned account is used.
        If pDoQueryAlways OrElse (pDoQueryIfNotInNdx AndAlso lNdx < 0) Then

            lV = QBAPIAccountQuerySub("", pName, Nothing, Nothing, Nothing, Nothing, Nothing, "", "", False, True, Nothing, pActiveStr, pOutReason)
            If aIsNothingOrEmpty(lV, "") Then
                lNdx = -500
                GoTo NsX
            End If
            ' For an existing slot, the id, token and object are refreshed in place. The 1-based
            ' collection is kept in array order. For example, with lNdx 2 in five items, item 3 is
            ' removed and the new account is inserted before the new item 3; the last slot is
            ' appended instead.
            If lNdx > -1 Then
                AccountSyncTokenAR(lNdx) = lV(0).SyncToken
                AccountIDAR(lNdx) = lV(0).Id
                AccountsListOf(lNdx) = lV(0)
                AccountCollection.Remove(lNdx + 1)
                If lNdx < AccountCollection.Count Then
                    AccountCollection.Add(lV(0), lV(0).FullyQualifiedName, lNdx + 1)
                Else
                    AccountCollection.Add(lV(0), lV(0).FullyQualifiedName)
                End If
            Else
                ' A new account is appended by AddToAccountArrayFromObj. On success, the last used
                ' slot, AccountNdx - 1, is taken as its index; on failure the index stays
                ' negative.
                If Not AddToAccountArrayFromObj(lV(0), True, True, pOutReason) Then
                    lTmp = lTmp
                Else
                    If lNdx < 0 Then
                        lNdx = AccountNdx - 1
                    End If
                End If
            End If
        End If
        lUCaseName = UCase(pName)
NsX:
        ' Id and token come from the arrays for any found index. pOutAccount is set only when a
        ' query ran and returned results.
        If lNdx > -1 Then
            pOutId = AccountIDAR(lNdx)
            pOutSyncToken = AccountSyncTokenAR(lNdx)
            If Not aIsNothingOrEmpty(lV, "") Then pOutAccount = lV(0)
        End If
        fnDebug("Get Account Ndx exit " & lNdx & " " & pOutReason & " ndx=" & AccountNdx, 5, False, True, True, False, False)
        Return lNdx
' In test mode, L selects Resume (0), Resume Next (1), or returning L. Otherwise the error is
' reported and the index reached so far is returned.
ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Get Account Ndx Err=" & Ern & " " & Erd
        If MyTesting = True Then
            L = 0
            Stop
            If L = 0 Then Resume
            If L = 1 Then Resume Next
            If L = 0 Then Return -99 Else Return L
        End If
        pOutReason = Msg
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Return lNdx
    End Function

    '
    ' Derived from QBListIDGetAllObjects but the sub is to simply call the qb function and put together what is returned
    '
    Public Shared Function AddVendorToArray(ByVal pVendor As Intuit.Ipp.Data.Vendor _
      , Optional ByVal pConfirm As Boolean = True _
      , Optional ByVal pAddToCollection As Boolean = True _
      , Optional ByVal pNdx As Integer = -3 _
      , Optional ByRef pOutReason As String = "") As Object
        ' Writes one vendor into the vendor arrays, either at slot VendorNdx (then advances the
        ' counter) or at pNdx (overwrites, counter unchanged). Returns True on success and False
        ' for a Nothing vendor, boxed as Object.
        Dim lRtn As Boolean
        Dim lNdx As Integer
        lNdx = VendorNdx
        If pNdx > -1 Then lNdx = pNdx
        On Error GoTo ErrorHandler
        ' 9-10-9 - regardless of ID this assume it is the one
        If pVendor Is Nothing Then
            pOutReason = "Vendor is nothing "
            GoTo XX
        End If
        CheckVendorBounds(False, 2000, 1000, -33, False, "")
        ' 10/5/13
        If pVendor.FullyQualifiedName IsNot Nothing Then
            VendorNameAR(lNdx) = pVendor.FullyQualifiedName
        Else
            VendorNameAR(lNdx) = pVendor.DisplayName
        End If
        VendorFNAR(lNdx) = VendorNameAR(lNdx)
        VendorIDAR(lNdx) = pVendor.Id
        VendorSyncTokenAR(lNdx) = pVendor.SyncToken
        If pVendor.MetaData.CreateTimeSpecified Then VendorDateTimeCreatedStrAR(lNdx) = CStr(pVendor.MetaData.CreateTime)
        If pVendor.MetaData.LastUpdatedTimeSpecified Then VendorDateTimeCreatedStrAR(lNdx) = pVendor.MetaData.LastUpdatedTime
        VendorConfirmedAR(lNdx) = pConfirm
        QBGetValRN(pVendor.CurrencyRef, VendorCurrencyNameAR(lNdx), False, False)
        QBGetVal(pVendor.TaxIdentifier, VendorTaxIDAR(lNdx), False, False, False)
        QBGetVal(pVendor.AcctNum, VendorAccntNoAR(lNdx), False, False, False)

        If Not pVendor.TermRef Is Nothing Then
            QBGetValRN(pVendor.TermRef, VendorTermsAR(lNdx), False, False)
            QBGetValRV(pVendor.TermRef, VendorTermsIdAR(lNdx), False, False)
        End If
        ' The collection is keyed by full name. On a duplicate, the existing entry stays and only
        ' a reason is set; the arrays are still written and the result is still True.
        If pAddToCollection Then
            ' 6/29/11
            If VendorCollection.Contains(VendorFNAR(lNdx)) = False Then
                VendorCollection.Add(pVendor, VendorFNAR(lNdx))
            Else
                pOutReason = "Vendor already in collection " & VendorFNAR(lNdx)
            End If
        End If
        If pNdx < 0 Then VendorNdx += 1
        lRtn = True
XX:
        ' Logs failures, and successes that carry a reason such as a duplicate key.
        If Not lRtn OrElse pOutReason <> "" Then
            fnDebug("Add Vendor To AR exit " & lRtn & " " & pOutReason, 5, False, True, True, False, False)
        End If
        Return lRtn
ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Add Vendor To AR Err=" & Ern & " " & Erd
        If MyTesting = True Then
            L = 0
            Stop
            If L = 0 Then Resume
            If L = 1 Then Resume Next
            If L = 2 Then Return -99 Else Return L
        End If
        pOutReason = Msg
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Return lRtn
    End Function
   

End Class
