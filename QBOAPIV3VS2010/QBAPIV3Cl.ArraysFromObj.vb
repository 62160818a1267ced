' Copies QuickBooks SDK objects (Department, Currency, Account, Term) into shared parallel arrays
' and keyed collections, so later code can find an entry by array index or by name. Each add
' method writes the object's name, full name, Id and SyncToken into the slot at that type's shared
' index. It then adds the object to the matching Collection under the full name unless that key is
' already present, and advances the index by one. Each method calls its Check*Bounds routine
' before writing a slot. Duplicates and errors are reported through pOutReason and logged with
' fnDebug on the way out.
Imports QBOAPIV3VS2010.CommonStubNew
Imports Intuit.Ipp
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Utils
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.QueryFilter
Imports System.Web
Imports System.Security
Imports Intuit.Ipp.Security

Partial Public Class QBAPIV3Cl


    ''' <summary>
    ''' A Nothing department is ignored: no slot is written, DepartmentNdx does not move and the
    ''' return value stays unset. Otherwise a duplicate full name still fills an array slot and
    ''' still advances the index. Only the Collection add is skipped, and pOutReason records it. The
    ''' result type is Object, so the testing branch of the handler can return -32.
    ''' </summary>
    Public Shared Function AddDepartmentToARFromObj(ByVal pDepartment As Department,
                              Optional ByVal pConfirm As Boolean = True,
                              Optional ByRef pOutReason As String = "") As Object
        On Error GoTo ErrHandler

        Dim ErrOut As String

        If pDepartment Is Nothing Then
        Else
            CheckDepartmentBounds(False, 10, 10, -33, False, False, "")
            DepartmentNameAR(DepartmentNdx) = pDepartment.FullyQualifiedName
            ' The full-name array gets the same FullyQualifiedName text, and that text is also the
            ' Collection key.
            DepartmentFNAR(DepartmentNdx) = DepartmentNameAR(DepartmentNdx)

            DepartmentIDAR(DepartmentNdx) = pDepartment.Id
            DepartmentSyncTokenAR(DepartmentNdx) = pDepartment.SyncToken
            ' Collection.Add throws when the key already exists, so the key is tested first. Only
            ' the key is compared, never the object itself.
            If Not (DepartmentCollection.Contains(DepartmentFNAR(DepartmentNdx))) Then
                DepartmentCollection.Add(pDepartment, DepartmentFNAR(DepartmentNdx))
            Else
                pOutReason = "Department already in collection " & DepartmentFNAR(DepartmentNdx)
            End If
            DepartmentNdx = DepartmentNdx + 1
            AddDepartmentToARFromObj = True
        End If

ExitDoHere:

        ' Logs when the result is not True or a reason was recorded. This includes the
        ' duplicate-key case, which still returns True.
        If AddDepartmentToARFromObj = False OrElse pOutReason <> "" Then
            ErrOut = "Add Department To AR exit " & AddDepartmentToARFromObj & " " & pOutReason
            fnDebug(ErrOut, 5, False, True, True, False, False)
        End If
        Exit Function
ErrHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Add Department To ARErr=" & Ern & " " & Erd
        ' With MyTesting set, execution halts at Stop. L is set to 0 just before, so unless it is
        ' changed while paused, Resume retries the failing statement; 1 skips the statement and 2
        ' returns -32.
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
                Return -32
            End If
        Else

        End If

        ' Outside testing, the message goes to pOutReason and DoErrorsNoReturn. There is no Resume
        ' to ExitDoHere, so the exit log is not written for errors.
        pOutReason = Msg
        Call DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, _
                          "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
    End Function
    ''' <summary>
    ''' Stores the currency under its upper-cased Name in both the name and full-name arrays, and
    ''' creates CurrencyCollection on first use. There is no Nothing check on pCurrency. A Nothing
    ''' value throws at pCurrency.Name after the bounds check, leaving the slot unwritten and the
    ''' index unchanged. Outside testing, the handler puts the message in pOutReason and resumes at
    ''' ExitHERE, so the call returns False.
    ''' </summary>
    Public Shared Function AddCurrencyToArrayFromObjDoneUse(ByVal pCurrency As Currency,
                          Optional ByVal pConfirm As Boolean = True,
                          Optional ByRef pOutReason As String = "") As Boolean

        On Error GoTo ErrHandleR

        CheckCurrencyBounds(False, 10, 10, -33, False, False, "")
        If CurrencyCollection Is Nothing Then
            CurrencyCollection = (New Collection)

        End If
        CurrencyNameAR(CurrencyNdx) = pCurrency.Name.ToUpper
        CurrencyFNAR(CurrencyNdx) = pCurrency.Name.ToUpper
        CurrencyIDAR(CurrencyNdx) = pCurrency.Id
        CurrencySyncTokenAR(CurrencyNdx) = pCurrency.SyncToken

        If Not (CurrencyCollection.Contains(CurrencyFNAR(CurrencyNdx))) Then
            CurrencyCollection.Add(pCurrency, CurrencyFNAR(CurrencyNdx))
        Else
            pOutReason = "Currency already in collection " & CurrencyFNAR(CurrencyNdx)
        End If
        ' The index moves even for a duplicate name, so the arrays can hold a name twice while the
        ' Collection holds it once.
        CurrencyNdx = CurrencyNdx + 1
        AddCurrencyToArrayFromObjDoneUse = True

ExitHERE:
        If AddCurrencyToArrayFromObjDoneUse = False Or pOutReason <> "" Then
            Dim ErrOut As String
            ErrOut = "Add Currency 2 Array From Obj exit " & AddCurrencyToArrayFromObjDoneUse & " " & pOutReason
            fnDebug(ErrOut, 5, False, True, True, False, False)
        End If
        Exit Function
ErrHandleR:

        Ern = Err.Number
        Erd = Err.Description
        Msg = "Add Currency 2 Array From Obj Err=" & Ern & " " & Erd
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
                Return True
            End If
        Else

        End If

        pOutReason = Msg
        ' Jumping back to ExitHERE logs the error text, and the function returns False because the
        ' True assignment was never reached.
        Resume ExitHERE
    End Function

    ''' <summary>
    ''' Same slot layout as the other currency add, but upper-casing is controlled by pToUpper. This
    ''' method does not create CurrencyCollection, so it must already exist. Example: Name "usd" is
    ''' stored as "USD" by default, or as "usd" when pToUpper is False.
    ''' </summary>
    Public Shared Function AddCurrencyToARFromObj(ByVal pCurrency As Currency,
                          Optional ByVal pConfirm As Boolean = True,
                          Optional ByVal pToUpper As Boolean = True,
                          Optional ByRef pOutReason As String = "") As Object

        On Error GoTo ErrHandler
        ' A Nothing currency is skipped with no reason text and an unset result.
        If pCurrency Is Nothing Then
        Else
            CheckCurrencyBounds(False, 10, 10, -33, False, False, "")

            CurrencyNameAR(CurrencyNdx) = pCurrency.Name
            If pToUpper Then
                CurrencyNameAR(CurrencyNdx) = CurrencyNameAR(CurrencyNdx).ToUpper
            End If   'to Upper
            ' The full-name slot copies the name after optional upper-casing, so both arrays and
            ' the Collection key always agree.
            CurrencyFNAR(CurrencyNdx) = CurrencyNameAR(CurrencyNdx) 'same as name for now
            CurrencyIDAR(CurrencyNdx) = pCurrency.Id
            CurrencySyncTokenAR(CurrencyNdx) = pCurrency.SyncToken

            If Not (CurrencyCollection.Contains(CurrencyFNAR(CurrencyNdx))) Then
                CurrencyCollection.Add(pCurrency, CurrencyFNAR(CurrencyNdx))
            Else
                pOutReason = "Currency already in collection " & CurrencyFNAR(CurrencyNdx)
            End If
            CurrencyNdx = CurrencyNdx + 1
            AddCurrencyToARFromObj = True
        End If

ExitDoHere:

        If AddCurrencyToARFromObj = False OrElse pOutReason <> "" Then
            Dim ErrOut As String
            ErrOut = "Add Currency To AR exit " & AddCurrencyToARFromObj & " " & pOutReason
            fnDebug(ErrOut, 5, False, True, True, False, False)
        End If
        Exit Function
ErrHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Add Currency To ARErr=" & Ern & " " & Erd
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
                Return -32
            End If
        Else

        End If

        ' As in the department add, there is no Resume here, so the exit log is bypassed on
        ' errors.
        pOutReason = Msg
        Call DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, _
                          "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
    End Function

    ''' <summary>
    ''' Besides the common slot fields, this keeps the object in AccountsListOf and upper-cases both
    ''' Name and FullyQualifiedName. It also records type, subtype, number and description, and
    ''' copies the full name into per-type lists for bank, payable, receivable and credit-card
    ''' accounts. With pAddToCol False the arrays are filled without touching AccountCollection. A
    ''' Nothing account returns False with a reason.
    ''' </summary>
    Public Shared Function AddToAccountArrayFromObj(ByVal pAccount As Account,
                          Optional ByVal pConfirm As Boolean = True,
                          Optional ByVal pAddToCol As Boolean = True,
                          Optional ByRef pOutReason As String = "") As Boolean
        On Error GoTo ErrHandleR
        Dim ErrOut As String
        Dim iNdx As Integer

        If pAccount Is Nothing Then
            pOutReason = "Account is nothing "
            GoTo ExitHERE
        End If


        WhereAt = "AAtoAR Entry 1"

        ' A negative AccountNdx is only logged here; it is repaired after the bounds check below.
        If AccountNdx < 0 Then
            ErrOut = "Add To Account Array From Obj Account Ndx < 0 " & AccountNdx

            fnDebug(ErrOut, 5, False, True, True, False, False)
        End If

        CheckAccountBounds(False, 50, 20, -33, False, False, "")

        ' Recovers a negative index from the first slot whose Id is Nothing, or failing that an
        ' empty string, and places the index one past it. Example: Ids {"12","40",Nothing,...}
        ' give iNdx 2, so AccountNdx becomes 3. If no such slot exists, the bounds check is just
        ' repeated.
        If AccountNdx < 0 Then
            iNdx = Array.IndexOf(AccountIDAR, Nothing)
            If iNdx < 0 Then
                iNdx = Array.IndexOf(AccountIDAR, "")
            End If
            If iNdx > -1 Then
                fnDebug("Add To Account Array From Obj resetting Account Ndx < 0 was=" & AccountNdx & " now=" & iNdx + 1, 5, False, True, True, False, False)
                AccountNdx = iNdx + 1
            Else
                CheckAccountBounds(False, 50, 20, -33, False, False, "")
            End If
        End If
        ' This list test only stops the same object from being listed twice. It is separate from
        ' the keyed Collection test below.
        If AccountsListOf.Contains(pAccount) Then
        Else
            AccountsListOf.Add(pAccount)
        End If


        ' Run again because AccountNdx may have just been reset.
        CheckAccountBounds(False, 50, 20, -33, False, False, "")

        AccountNameAR(AccountNdx) = pAccount.Name.ToUpper
        AccountFNAR(AccountNdx) = pAccount.FullyQualifiedName.ToUpper
        AccountIDAR(AccountNdx) = pAccount.Id
        AccountSyncTokenAR(AccountNdx) = pAccount.SyncToken
        AccountTypeAR(AccountNdx) = pAccount.AccountType
        AccountTypeStrAR(AccountNdx) = pAccount.AccountType.ToString
        ' A Nothing subtype leaves whatever this slot already held.
        If Not pAccount.AccountSubType Is Nothing Then
            AccountSubTypeStrAR(AccountNdx) = pAccount.AccountSubType.ToString
        End If
        QBGetVal(pAccount.AcctNum, AccountNumAR(AccountNdx), False, False, True)
        QBGetVal(pAccount.Description, AccountDescAR(AccountNdx), False, False, False)

        WhereAt = "AAtoAR 2"
        If pAddToCol Then
            WhereAt = "AAtoAR Col "
            ' The key is the upper-cased full name written just above.
            If Not (AccountCollection.Contains(AccountFNAR(AccountNdx))) Then
                AccountCollection.Add(pAccount, AccountFNAR(AccountNdx))
            Else
                pOutReason = "Account already in collection " & AccountFNAR(AccountNdx)
            End If
        End If

        ' Only these four account types go into their own lists, each with its own index. Every
        ' other type appears only in the main arrays. The credit-card branch sets no WhereAt, so
        ' an error there reports the previous label.
        If AccountTypeAR(AccountNdx) = AccountTypeEnum.Bank Then
            WhereAt = "AAtoAR Bank"
            AccountBanksAR(AccountBanksNdx) = AccountFNAR(AccountNdx)
            AccountBanksNdx = AccountBanksNdx + 1
        ElseIf AccountTypeAR(AccountNdx) = AccountTypeEnum.AccountsPayable Then
            WhereAt = "AAtoAR AP"
            AccountAPsAR(AccountAPsNdx) = AccountFNAR(AccountNdx)
            AccountAPsNdx = AccountAPsNdx + 1
        ElseIf AccountTypeAR(AccountNdx) = AccountTypeEnum.AccountsReceivable Then
            WhereAt = "AAtoAR AR"
            AccountARsAR(AccountARsNdx) = AccountFNAR(AccountNdx)
            AccountARsNdx = AccountARsNdx + 1
        ElseIf AccountTypeAR(AccountNdx) = AccountTypeEnum.CreditCard Then
            AccountCreditCardsAR(AccountCreditCardsNdx) = AccountFNAR(AccountNdx)
            AccountCreditCardsNdx = AccountCreditCardsNdx + 1
        End If
        ' Advances even when the Collection add was skipped as a duplicate.
        AccountNdx = AccountNdx + 1

        AddToAccountArrayFromObj = True

ExitHERE:
        If AddToAccountArrayFromObj = False Or pOutReason <> "" Then
            ErrOut = "Add Account 2 Array From Obj exit " & AddToAccountArrayFromObj & " " & pOutReason
            fnDebug(ErrOut, 5, False, True, True, False, False)
        End If
        Exit Function
ErrHandleR:

        Ern = Err.Number
        Erd = Err.Description
        Msg = "Add Account 2 Array From Obj Err=" & Ern & " " & Erd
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
                Return False
            End If
        Else

        End If

        ' Outside testing, the error text becomes pOutReason and control resumes at ExitHERE, so
        ' the call returns False and is logged.
        pOutReason = Msg
        Resume ExitHERE

    End Function
    ''' <summary>
    ''' Term variant of the account add. It is keyed by the upper-cased Name only, with no full-name
    ''' array, and creates TermCollection on first use. It appends to TermListOf with no duplicate
    ''' test. It also pulls the due-days value out of the term's choice arrays.
    ''' </summary>
    Public Shared Function AddToTermArrayFromObj(ByVal pTerm As Term,
                          Optional ByVal pConfirm As Boolean = True,
                          Optional ByVal pAddToCol As Boolean = True,
                          Optional ByRef pOutReason As String = "") As Boolean
        Dim iNdx As Integer, MyItemsElementName As String = "", MyValue As String = ""
        On Error GoTo ErrHandleR
        Dim ErrOut As String

        If pTerm Is Nothing Then
            pOutReason = "Term is nothing "
            GoTo ExitHERE
        End If


        WhereAt = "TermtoAR Entry 1"

        If TermNdx < 0 Then
            ErrOut = "Add To Term Array From Obj Term Ndx < 0 " & TermNdx

            fnDebug(ErrOut, 5, False, True, True, False, False)
        End If

        If TermCollection Is Nothing Then
            TermCollection = New Collection
        End If

        CheckTermBounds(False, 2000, 1000, -33, False, False, "")

        ' Same index recovery as for accounts: one past the first Nothing or empty Id slot,
        ' otherwise a repeated bounds check.
        If TermNdx < 0 Then
            iNdx = Array.IndexOf(TermIDAR, Nothing)
            If iNdx < 0 Then
                iNdx = Array.IndexOf(TermIDAR, "")
            End If
            If iNdx > -1 Then
                fnDebug("Add To Term Array From Obj resetting Term Ndx < 0 was=" & TermNdx & " now=" & iNdx + 1, 5, False, True, True, False, False)
                TermNdx = iNdx + 1
            Else
                CheckTermBounds(False, 2000, 1000, -33, False, False, "")
            End If
        End If

        TermListOf.Add(pTerm)

        TermNameAR(TermNdx) = pTerm.Name.ToUpper
        TermIDAR(TermNdx) = pTerm.Id
        TermSyncTokenAR(TermNdx) = pTerm.SyncToken
        TermTypeStrAR(TermNdx) = pTerm.Type
        ' ItemsElementName and AnyIntuitObjects are parallel, so the position of "DueDays" in the
        ' first picks the value in the second. Example: names {DiscountPercent, DueDays} and
        ' objects {2, 30} store "30". Only the first match is used, and a term with no DueDays
        ' leaves this TermDaysAR slot unchanged.
        If IsArray(pTerm.ItemsElementName) = True Then
            For iNdx = 0 To pTerm.ItemsElementName.Count - 1
                MyItemsElementName = pTerm.ItemsElementName(iNdx).ToString
                If MyItemsElementName = "DueDays" Then
                    TermDaysAR(TermNdx) = pTerm.AnyIntuitObjects(iNdx).ToString
                    Exit For
                End If
            Next
        Else
            ' A non-array, such as Nothing, is logged with its VarType and the term is still
            ' stored.
            ErrOut = "Add To Terms Array From Obj - Term Items Element Name not an array " & VarType(pTerm.ItemsElementName)
            fnDebug(ErrOut, 5, False, True, True, False, False)
        End If

        WhereAt = "TermtoAR 2"
        If pAddToCol Then
            ' The WhereAt label here reuses the account wording.
            WhereAt = "AAtoAR Col "
            If Not (TermCollection.Contains(TermNameAR(TermNdx))) Then
                TermCollection.Add(pTerm, TermNameAR(TermNdx))
            Else
                pOutReason = "Term already in collection " & TermNameAR(TermNdx)
            End If
        End If
        TermNdx = TermNdx + 1
        AddToTermArrayFromObj = True

ExitHERE:
        If AddToTermArrayFromObj = False Or pOutReason <> "" Then
            ErrOut = "Add Term 2 Array From Obj exit " & AddToTermArrayFromObj & " " & pOutReason
            fnDebug(ErrOut, 5, False, True, True, False, False)
        End If
        Exit Function
ErrHandleR:

        Ern = Err.Number
        Erd = Err.Description
        Msg = "Add Term 2 Array From Obj Err=" & Ern & " " & Erd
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
                Return False
            End If
        Else

        End If

        ' Errors end at ExitHERE with False, and the text is in pOutReason.
        pOutReason = Msg
        Resume ExitHERE

    End Function

End Class
