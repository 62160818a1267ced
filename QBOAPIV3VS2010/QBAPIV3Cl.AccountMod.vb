' Sends a sparse update for one chart-of-accounts entry through the Intuit IPP data service, then
' copies the returned values into the shared local account arrays. The account to change comes
' from a passed Account object, or is found by id or colon-separated full name through
' GetAccountNdx, or is read from the arrays at an index the caller supplies. After a successful
' update, the cached sync token, leaf name, full name, description and number are refreshed. If
' the account type changed, its full name moves between the bank, credit-card, payable and
' receivable lists.
Imports System.Linq
Imports System.Web
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.LinqExtender
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Security
Partial Public Class QBAPIV3Cl

    #Region "Account"
    '----------------------------------------------------------------


#End Region 'Account

#Region "Accounts"
    '----------------------------------------------------------------

#Region "AccountMod"
    '----------------------------------------------------------------
    Public Shared Function QBAPIAccountModSub(Optional ByVal pName As String = "",
                Optional ByVal pAccountType As Intuit.Ipp.Data.AccountTypeEnum = CType(-1, Intuit.Ipp.Data.AccountTypeEnum),
                Optional ByRef pAccount As Intuit.Ipp.Data.Account = Nothing,
                Optional ByVal pID As String = "",
                Optional ByVal pOutInNdx As Integer = -3,
                Optional ByVal pAccntNum As String = "", Optional ByVal pBankNum As String = "",
                Optional ByVal pDesc As String = "",
                Optional ByVal pOpenBalAmtStr As String = "",
                Optional ByVal pOpenBalDate As String = "",
                Optional ByRef pOutID As String = "",
                Optional ByRef pOutInSyncToken As String = "",
                Optional ByRef pOutAccount As Intuit.Ipp.Data.Account = Nothing,
                Optional ByRef pOutReason As String = "") As Boolean

        ' OutFND stays False until the service hands back an account, so the early exits report
        ' failure.
        Dim OutFND As Boolean
        Dim tmpOutID As String
        Dim tmpOutSyncToken As String
        Dim schgToSpace As String

        Dim ndx As Integer = 0

        Dim AcctName As String
        Dim tmpFullName As String
        Dim tmpAcctNameAr() As String

        schgToSpace = ""
        tmpOutID = ""
        tmpOutSyncToken = ""

        pOutReason = ""
        pOutID = ""
        pOutAccount = Nothing

        ' Removes the spaces next to colons, so 'Assets : Checking' becomes 'Assets:Checking'.
        ' This matches how full names are split and compared below.
        pName = Replace(Replace(pName, " :", ":"), ": ", ":")
        pName = Trim(pName)
        If pName = "" Then
        End If
        If pAccountType < 0 Then
        End If

        AcctName = ""
        tmpFullName = ""
        ' Each segment is one level of the account path, and the last one is the leaf sent as
        ' Account.Name. For example, 'Assets:Checking' gives {'Assets','Checking'}.
        tmpAcctNameAr = Split(pName, ":")    'Fully qualified name through split

        ' Without an Account object, a new one is built holding only Id and SyncToken, which is
        ' what the service needs to identify the record and its version.
        If pAccount Is Nothing Then
            If pID = "" AndAlso pName = "" Then
                pOutReason = "Account obj, name and id are missing "
                GoTo ExitErr
            Else
                ' A negative pOutInNdx means the caller doesn't know the account's slot in the
                ' local arrays, so GetAccountNdx finds it and may query the service. Id and token
                ' are filled only where the caller left them blank.
                If pOutInNdx < 0 Then
                    pOutInNdx = GetAccountNdx(pName, False, pID, True, "", CType(-3, AccountTypeEnum), False, AccountTypeEnum.Bank, True, tmpOutID, tmpOutSyncToken, pAccount, "", pOutReason)
                    If pOutInNdx > -1 Then
                        If pID = "" Then
                            pID = tmpOutID
                        End If
                        If pOutInSyncToken = "" Then
                            pOutInSyncToken = tmpOutSyncToken
                        End If
                    End If
                Else
                    ' With a caller-given index, the id and token come straight from the parallel
                    ' arrays, so that index must lie within them.
                    If pID = "" Then
                        pID = AccountIDAR(pOutInNdx)
                    End If
                    If pOutInSyncToken = "" Then
                        pOutInSyncToken = AccountSyncTokenAR(pOutInNdx)
                    End If
                End If

                ' An empty name here means only an id was given, and the name must then come from
                ' AccountFNAR at a known index. The test turns away index 0 as well as negatives.
                If pName = "" AndAlso pOutInNdx <= 0 Then
                    pOutReason = "Account Ndx missing for update " & pName
                    GoTo ExitErr
                End If

                pAccount = New Account With {.Id = pID, .SyncToken = pOutInSyncToken}
                If pName = "" Then
                    pName = AccountFNAR(pOutInNdx)
                    tmpAcctNameAr = Split(pName, ":")
                End If
            End If
        Else
            'acct passed, if name was passed check else just use acct obj name 
            If pName = "" Then
                tmpAcctNameAr = Split(pAccount.FullyQualifiedName, ":")
            End If
        End If

        ' The default of -1, cast to the enum, means no type change. Any real value is sent, and
        ' AccountTypeSpecified is set so the serializer includes it.
        If pAccountType > -1 Then
            pAccount.AccountType = pAccountType
            pAccount.AccountTypeSpecified = True
        End If

        If tmpAcctNameAr.Length < 1 Then
            pOutReason = "Account name is required "
            GoTo ExitErr
        End If

        ' Name is compared with the whole path. For 'Assets:Checking' the two differ, so Name
        ' becomes the leaf 'Checking'.
        If pAccount.Name Is Nothing OrElse pAccount.Name <> pName Then
            pAccount.Name = tmpAcctNameAr.Last
        End If

        ' Sparse mode asks the service to change only the fields that are set, so properties left
        ' Nothing on a freshly built Account don't blank the stored ones.
        pAccount.sparse = True
        pAccount.sparseSpecified = True

        QBSetVal(pAccount.AcctNum, pAccntNum, False, False, False, True, False, "")
        QBSetVal(pAccount.Description, pDesc, False, False, False, True, False, "")
        QBSetVal(pAccount.BankNum, pBankNum, False, False, False, True, False, "")

        Try   'use account update dataservice
            ' Update returns the saved account with its new SyncToken. pOutInSyncToken is ByRef,
            ' so the caller receives the token needed for its next change.
            pOutAccount = TheDataService.Update(Of Account)(pAccount)
            OutFND = Not (pOutAccount Is Nothing)
            If OutFND Then
                pOutID = pOutAccount.Id
                pOutInSyncToken = pOutAccount.SyncToken
                ' If the index is still unknown, for example because an Account object was passed,
                ' it is found by id. It stays -1 when the account isn't cached, and the cache is
                ' then left alone.
                If pOutInNdx < 0 Then
                    pOutInNdx = Array.IndexOf(AccountIDAR, pOutID)
                End If
            End If
            If OutFND AndAlso pOutInNdx > -1 Then
                AccountSyncTokenAR(pOutInNdx) = pOutInSyncToken
                'pOutInNdx changes in get call above if more then 1 of same name like "Visa"
                AccountNameAR(pOutInNdx) = pOutAccount.Name
                ' The old full name is saved before being overwritten, because the per-type lists
                ' hold full names and must be searched with the old value.
                tmpFullName = AccountFNAR(pOutInNdx)
                AccountFNAR(pOutInNdx) = pOutAccount.FullyQualifiedName
                AccountDescAR(pOutInNdx) = pOutAccount.Description
                AccountNumAR(pOutInNdx) = pOutAccount.AcctNum

                ' On a type change, the old entry in its typed list is blanked rather than
                ' removed, so other positions don't shift. The new full name is then appended to
                ' the list for the new type. Only bank, credit card, payable and receivable types
                ' have such lists.
                If AccountTypeAR(pOutInNdx) <> pOutAccount.AccountType Then   'changes type get counted
                    'remove the balance and type array element for moved acct
                    If AccountTypeAR(pOutInNdx) = AccountTypeEnum.Bank Then
                        ndx = Array.IndexOf(AccountBanksAR, tmpFullName)
                        If ndx > -1 Then
                            AccountBanksAR(ndx) = ""
                        End If
                    ElseIf AccountTypeAR(pOutInNdx) = AccountTypeEnum.CreditCard Then
                        ndx = Array.IndexOf(AccountCreditCardsAR, tmpFullName)
                        If ndx > -1 Then
                            AccountCreditCardsAR(ndx) = ""
                        End If
                    ElseIf AccountTypeAR(pOutInNdx) = AccountTypeEnum.AccountsPayable Then
                        ndx = Array.IndexOf(AccountAPsAR, tmpFullName)
                        If ndx > -1 Then
                            AccountAPsAR(ndx) = ""
                        End If
                    ElseIf AccountTypeAR(pOutInNdx) = AccountTypeEnum.AccountsReceivable Then
                        ndx = Array.IndexOf(AccountARsAR, tmpFullName)
                        If ndx > -1 Then
                            AccountARsAR(ndx) = ""
                        End If
                    End If

                    AccountTypeAR(pOutInNdx) = pOutAccount.AccountType  'replace existing 
                    'add acct to type ndx array for total count
                    If AccountTypeAR(pOutInNdx) = AccountTypeEnum.Bank Then
                        ' A typed list grows by two slots when its counter reaches the last slot.
                        ' For example, with upper bound 50 and AccountBanksNdx 50, the array
                        ' becomes upper bound 52, the name goes into slot 50, and the counter
                        ' becomes 51.
                        If AccountBanksNdx >= AccountBanksAR.Length - 1 Then
                            ReDim Preserve AccountBanksAR(AccountBanksNdx + 2)
                        End If
                        AccountBanksAR(AccountBanksNdx) = pOutAccount.FullyQualifiedName
                        AccountBanksNdx += 1
                    ElseIf AccountTypeAR(pOutInNdx) = AccountTypeEnum.CreditCard Then
                        If AccountCreditCardsNdx >= AccountCreditCardsAR.Length - 1 Then
                            ReDim Preserve AccountCreditCardsAR(AccountCreditCardsNdx + 2)
                        End If
                        AccountCreditCardsAR(AccountCreditCardsNdx) = pOutAccount.FullyQualifiedName
                        AccountCreditCardsNdx += 1
                    ElseIf AccountTypeAR(pOutInNdx) = AccountTypeEnum.AccountsPayable Then
                        If AccountAPsNdx >= AccountAPsAR.Length - 1 Then
                            ReDim Preserve AccountAPsAR(AccountAPsNdx + 2)
                        End If
                        AccountAPsAR(AccountAPsNdx) = pOutAccount.FullyQualifiedName
                        AccountAPsNdx += 1
                    ElseIf AccountTypeAR(pOutInNdx) = AccountTypeEnum.AccountsReceivable Then
                        If AccountARsNdx >= AccountARsAR.Length - 1 Then
                            ReDim Preserve AccountARsAR(AccountARsNdx + 2)
                        End If
                        AccountARsAR(AccountARsNdx) = pOutAccount.FullyQualifiedName
                        AccountARsNdx += 1
                    End If

                End If

            End If

        Catch ex As Exception
            ' The reason holds the exception text. When the inner exception is an IdsException
            ' with details, its message and first detail are added.
            pOutReason = "AB API Account Mod Sub Err=" & ex.Message
            If MyTesting Then
                Debugger.Break()
            End If
            Dim IdsEx As IdsException = TryCast(ex.InnerException, IdsException)
            If Not IdsEx Is Nothing Then
                If Not IdsEx.InnerExceptions Is Nothing AndAlso IdsEx.InnerExceptions.Count > 0 Then
                pOutReason &= vbCrLf & IdsEx.Message & vbCrLf & IdsEx.InnerExceptions.Item(0).Detail
                End If
            End If
            If Not (pAccount Is Nothing) Then
                CommonStubNew.fnDebug("Account Request=" & vbCrLf & XmlSerializeObj2String(pAccount, "", ""), 5, False, True, True, False, False)
            End If
            ' Leaves with the OutFND value reached before the exception and skips the exit logging
            ' below.
            Return OutFND
        End Try

' Both the early errors and the normal end of the Try block arrive here, so each exit that isn't
' an exception is logged with its result and reason.
ExitErr:
        CommonStubNew.fnDebug("AB API Account Mod Sub Exit " & OutFND & " " & pOutReason, 5, False, True, True, False, False)
        Return OutFND
    End Function 'QBAPIAccountModSub
#End Region 'AccountMod

#End Region 'Accounts


End Class 'QBAPIV3Cl
