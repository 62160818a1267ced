' Builds the lines of QuickBooks Online transactions in memory: expense lines for credit card
' credits and purchases, item lines, and journal entry debit and credit lines, each appended to a
' caller-owned List(Of Line) through lower-level helpers. Each method returns True on success and
' clears pOutReason on entry so a failure reason from this call is the only one the caller sees.
' Journal entries need an order. JournalEntryAddSub creates the header object, sets the Doing flag
' to "L" and starts an empty line list. JournalEntryLineAddSub then adds lines, calling
' JournalEntryAddSub itself when no header exists or the flag has changed. Errors are caught per
' method, reported, and the method exits through its normal logging path.
Option Strict Off
Option Explicit On

Imports Intuit.Ipp.Data

Imports System.Security.Cryptography
Imports System.Web
Imports System.Runtime.InteropServices


Partial Public Class QBCommonCL

#Region "Members"


#End Region

#Region "Expense.Line"


    ''' <summary>
    '''      qbo, qbns
    ''' </summary>
    Public Function CreditCardCreditLineAddSub(ByRef pLineAR As List(Of Intuit.Ipp.Data.Line),
                               ByVal pName As String,
                               Optional ByVal pDate As String = "",
                               Optional ByVal pItem As String = "", Optional ByRef pListID As String = "", Optional ByVal pQty As String = "", Optional ByRef pCost As String = "",
                               Optional ByVal pAmt As String = "",
                               Optional ByVal pDesc As String = "",
                               Optional ByRef pCust As String = "", Optional ByRef pOutInCustListId As String = "",
                               Optional ByVal pClass As String = "", Optional ByRef pOutInClassListId As String = "",
                               Optional ByVal pMemo As String = "",
                               Optional ByVal pAccnt As String = "", Optional ByRef pOutInAccntId As String = "",
                               Optional ByVal pTaxCode As String = "", Optional ByVal pTaxAmt As String = "",
                               Optional ByRef pOutORLineAdd As Object = Nothing, Optional ByRef pOutLineAdd As Object = Nothing,
                               Optional ByVal pIsGroup As Boolean = False, Optional ByVal pDescOnly As Boolean = False, Optional ByVal pClear As Boolean = False, Optional ByVal pObj As Object = Nothing,
                               Optional ByVal pBillable As String = "", Optional ByRef pOutReason As String = "") As Boolean
        ' Adds one expense line for a credit card credit to pLineAR: an item-based line when pItem
        ' has text, otherwise an account-based line from pAccnt or pOutInAccntId. Returns the
        ' helper's result.
        Dim rVal As Boolean
        Dim row, Item7, rowComment, rowAccount, rowPayee As Integer

        pOutReason = "" ' make caller see error
        On Error GoTo ErrHandler
        If Item = "" AndAlso pAccnt = "" And Not pDescOnly Then
        End If


        ' The item route carries the customer and billable flag. The account route here sends
        ' Nothing in the customer positions.
        If pItem <> "" Then
            rVal = QBAPIAddItemBasedExpenseLine(pLineAR, pItem, pListID, pDesc, pCost, pQty, pAmt, Nothing, pTaxCode, Nothing, pClass, pOutInClassListId, Nothing, Nothing, Nothing, Nothing, pCust, pOutInCustListId, pClear, pBillable, pOutReason)
        Else
            rVal = QBAPIAccountBasedExpenseLineAdd(pLineAR, pAmt, pAccnt, pOutInAccntId, pDesc, pTaxCode, Nothing, pClass, pOutInClassListId, Nothing, Nothing, Nothing, "", pClear, pBillable, pOutReason)
        End If
' Every path, including the error handler's Resume, ends here, so the result and reason are always
' logged before returning.
ExitNow:
        fnDebug("Expense Line Add Sub Exit " & rVal & " " & pOutReason, 5, False, True, True, False, False)
        Return rVal


' In testing mode the debugger stops and the function returns the current result directly.
' Otherwise the message gets a user-facing prefix, is stored in pOutReason and is reported before
' resuming at ExitNow.
ErrHandler:
        Ern = Err.Number : Erd = Err.Description
        Msg = ("Expense Line Add Sub Err=" & Ern & " " & Erd & " " & WhereAt)
        If MyTesting Then Stop : Return rVal : Resume
        Msg = "An internal error has prevented this transactions from being imported" & vbCrLf & Msg
        pOutReason = Msg
        DoErrorsNoReturnStd(Msg, "ERROR", "Hit YES to continue, NO to terminate", vbYesNo, vbNo, False, False, True, 1, True, Nothing)
        Resume ExitNow

    End Function


#End Region

#Region "Purchase.Line"


    ''' <summary>
    '''     qbo,qbns
    ''' </summary>
    Public Function PurchaseLineAddSub(ByRef pLineAR As List(Of Intuit.Ipp.Data.Line),
                                 ByVal pName As String,
                                  Optional ByVal pDate As String = "",
                                               Optional ByVal pItem As String = "", Optional ByRef pListID As String = "", Optional ByVal pQty As String = "", Optional ByRef pCost As String = "",
                                               Optional ByVal pAmt As String = "",
                                               Optional ByVal pDesc As String = "",
                                               Optional ByRef pCust As String = "", Optional ByRef pOutInCustListId As String = "",
                                               Optional ByVal pClass As String = "", Optional ByRef pOutInClassListId As String = "",
                                               Optional ByVal pMemo As String = "",
                                               Optional ByVal pAccnt As String = "", Optional ByRef pOutInAccntId As String = "",
                                               Optional ByVal pTaxCode As String = "", Optional ByVal pTaxAmt As String = "",
                                               Optional ByRef pOutORLineAdd As Object = Nothing, Optional ByRef pOutLineAdd As Object = Nothing,
                                              Optional ByVal pIsGroup As Boolean = False, Optional ByVal pDescOnly As Boolean = False, Optional ByVal pClear As Boolean = False, Optional ByVal pObj As Object = Nothing,
                                               Optional ByVal pBillable As String = "", Optional ByRef pOutReason As String = "") As Boolean
        ' Adds one expense line to a purchase's pLineAR. It builds an item-based line when pItem
        ' has text and an account-based line when pAccnt has text. Unlike the credit card version,
        ' the account line also carries the customer.
        Dim rVal As Boolean
        Dim row, Item7, rowComment, rowAccount, rowPayee As Integer

        pOutReason = "" ' make caller see error
        On Error GoTo ErrHandler
        ' At least one of item name, item ID, account name or account ID is required unless the
        ' line is description-only. Without one, the function returns False with this reason and
        ' nothing is added.
        If pItem = "" AndAlso pListID = "" AndAlso pAccnt = "" AndAlso pOutInAccntId = "" AndAlso Not pDescOnly Then
            pOutReason = "Item and Account are missing "
            GoTo ExitNow

        End If

        ' A missing amount is derived from cost and quantity. Cost "12.5" with quantity "4" gives
        ' 50, and with no quantity the amount equals the cost. The separate branch exists because
        ' Val("") is 0, which would otherwise zero every amount when quantity is blank. The result
        ' is formatted with FormatAmt before use.
        If pAmt = "" Then
            D1 = Val(pQty)
            If pQty = "" Then D = Val(pCost) Else D = (Val(pCost) * Val(pQty))
            pAmt = Format(D, FormatAmt)
        End If

        ' Only names decide the route: an item name wins over an account, and a line is built only
        ' when pItem or pAccnt has text.
        If pItem <> "" Then
            rVal = QBAPIAddItemBasedExpenseLine(pLineAR, pItem, pListID, pDesc, pCost, pQty, pAmt, Nothing, pTaxCode, Nothing, pClass, pOutInClassListId, Nothing, Nothing, Nothing, Nothing, pCust, pOutInCustListId, pClear, pBillable, pOutReason)
        ElseIf pAccnt <> "" Then
            rVal = QBAPIAccountBasedExpenseLineAdd(pLineAR, pAmt, pAccnt, pOutInAccntId, pDesc, pTaxCode, Nothing, pClass, pOutInClassListId, pCust, pOutInCustListId, Nothing, "", pClear, pBillable, pOutReason)
        ElseIf pItem = "" AndAlso pListID = "" Then
            ' Reached when only an account ID or pDescOnly got past the check above. No line is
            ' added and this reason is returned with a False result.
            pOutReason = "Item and Account, etc. are missing "
        End If


ExitNow:
        fnDebug("Expense Line Add Sub Exit " & rVal & " " & pOutReason, 5, False, True, True, False, False)
        Return rVal


' Same handling as the credit card version. Testing mode stops and returns; otherwise the reason
' gets the user-facing prefix, is reported, and the function resumes at ExitNow.
ErrHandler:
        Ern = Err.Number : Erd = Err.Description
        Msg = ("Expense Line Add Sub Err=" & Ern & " " & Erd & " " & WhereAt)
        If MyTesting Then Stop : Return rVal : Resume
        Msg = "An internal error has prevented this transactions from being imported" & vbCrLf & Msg
        pOutReason = Msg
        DoErrorsNoReturnStd(Msg, "ERROR", "Hit YES to continue, NO to terminate", vbYesNo, vbNo, False, False, True, 1, True, Nothing)
        Resume ExitNow


    End Function

#End Region

#Region "Item.Line"

    ''' <summary>
    ''' Adds an item-based expense line, with no account branch. pItem is required by position and
    ''' passed ByRef. The helper is given empty customer and billable values here.
    ''' </summary>
    Public Function ItemLineAddSub(ByRef pItem As String, ByRef pLineAR As List(Of Intuit.Ipp.Data.Line),
                               Optional ByVal pListID As String = "", Optional ByVal pQty As String = "", Optional ByVal pAmt As String = "",
       Optional ByVal pDesc As String = "",
       Optional ByVal pTaxCode As String = "", Optional ByVal pClass As String = "", Optional ByRef pOutInClassListID As String = "",
       Optional ByVal pCost As String = "",
       Optional ByVal pCust As String = "", Optional ByVal pCustListID As String = "", Optional ByVal pGroup As Boolean = False,
       Optional ByVal pAccnt As String = "",
       Optional ByVal pBillable As String = "", Optional ByVal pTerms As String = "",
       Optional ByVal pLinkTxnID As String = "",
       Optional pCLear As Boolean = False, Optional ByRef pObj As Object = Nothing,
                                Optional ByRef pOutReason As String = "") As Boolean
        Dim rVal As Boolean
        Dim row, Item7, rowComment, rowAccount, rowPayee As Integer

        pOutReason = "" ' make caller see error


        On Error GoTo ErrHandler

        rVal = QBAPIAddItemBasedExpenseLine(pLineAR, pItem, pListID, pDesc, pCost, pQty, pAmt, Nothing, pTaxCode, Nothing, pClass, pOutInClassListID, Nothing, Nothing, Nothing, Nothing, "", "", pCLear, "", pOutReason)


ExitNow:
        fnDebug("Item Line Add Sub Exit " & rVal & " " & pOutReason, 5, False, True, True, False, False)
        Return rVal


' In testing mode the debugger stops, and with L left at 0 the failing line is retried. Otherwise
' the message is stored and reported, and the function exits through ExitNow.
ErrHandler:
        Ern = Err.Number : Erd = Err.Description
        Msg = ("Item Line Add Sub Err=" & Ern & " " & Erd & " " & WhereAt)
        If MyTesting Then
            L = 0
            Stop
            If L = 0 Then Resume
            row = row
        End If
        Msg = "An internal error has prevented this transactions from being imported" & vbCrLf & Msg
        pOutReason = Msg
        DoErrorsNoReturnStd(Msg, "ERROR", "Hit YES to continue, NO to terminate", vbYesNo, vbNo, False, False, True, 1, True, Nothing)
        Resume ExitNow


    End Function

#End Region


#Region "JournalEntryCommon"

    ''' <summary>
    ''' Starts a new journal entry. It creates a fresh JournalEntry in pJournalEntryAdd, replaces
    ''' pLineAR with an empty list, and has QBAPIJournalEntryAddSub fill the header fields (date,
    ''' reference number, memo, class, department). Returns that helper's result.
    ''' </summary>
    Public Function JournalEntryAddSub(ByRef pJournalEntryAdd As Intuit.Ipp.Data.JournalEntry, ByVal pDate As String, ByRef pLineAR As List(Of Intuit.Ipp.Data.Line),
        Optional ByVal pMemo As String = "",
                              Optional ByVal pRefNo As String = "",
                              Optional ByVal pClear As Boolean = True,
                              Optional ByRef pRequestMsgSet As Object = Nothing,
                              Optional ByVal pClass As String = "", Optional ByRef pClassListId As String = "",
                              Optional ByVal pDepartment As String = "", Optional ByVal pDepartmentId As String = "",
                              Optional ByRef pOutReason As String = "") As Boolean
        Dim rVal As Boolean

        On Error GoTo ErrHandler
        pOutReason = ""

        ' Doing = "L" is the marker JournalEntryLineAddSub checks. While it holds, later line
        ' calls reuse this header instead of starting another.
        Doing = "L" ' allow journal with out name etc

        QBOpen("", True, False, "", False, True, "XML", "") ' this will open and init if needed

        If pRequestMsgSet Is Nothing Then pRequestMsgSet = RequestMsgSet
        ' The line list and entry object are replaced, not cleared, so any lines the caller built
        ' in the old list are dropped from this entry. Lines must be added only after this call.
        pLineAR = New List(Of Line)
        pJournalEntryAdd = New Intuit.Ipp.Data.JournalEntry

        ' An empty date is allowed and passed on as-is. Only a non-empty value must parse, and on
        ' failure the reason also goes to lblMsg_Text.
        If pDate <> "" Then
            If Not DateTime.TryParse(pDate, DT) Then
                pOutReason = "Date is invalid " & pDate : lblMsg_Text = pOutReason : GoTo ExitNow
            End If
        End If

        rVal = QBAPIJournalEntryAddSub(pJournalEntryAdd, pDate, pRefNo, Nothing, Nothing, Nothing, pMemo, pClass, pClassListId, pDepartment, pDepartmentId, False, pOutReason)
        If Not rVal Then GoTo ExitNow
ExitNow:
        fnDebug("Journal Entry Add Sub Exit " & rVal & " " & pOutReason, 5, False, True, True, False, False)
        Return rVal

' Errors equal to qbErrNotInVer skip the failing statement and carry on. In testing mode the
' debugger stops and retries; anything else is reported and exits through ExitNow.
ErrHandler:
        Ern = Err.Number : Erd = Err.Description
        pOutReason = "JEAS Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        If Err.Number = qbErrNotInVer Then Resume Next
        pOutReason = ("Unable to process JE " & pOutReason)
        DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", vbYesNo, vbNo, False, False, True, 1, True, Nothing)
        Resume ExitNow

    End Function


    ''' <summary>
    ''' Adds one debit or credit line to a journal entry, creating the entry header first if needed.
    ''' pAmt is signed: positive is a debit and negative a credit, unless pDC is "C", which forces
    ''' the credit route.
    ''' </summary>
    Public Function JournalEntryLineAddSub(ByVal pAmt As String, ByRef pLineAR As List(Of Intuit.Ipp.Data.Line),
            Optional ByVal pAccnt As String = "",
                                      Optional ByRef pOutInAccntID As String = "",
        Optional ByVal pDate As String = "",
        Optional ByVal pMemo As String = "",
        Optional ByVal pName As String = "", Optional ByVal pNameID As String = "", Optional ByVal pNameTypeStr As String = "",
                              Optional ByVal pRefNo As String = "",
                              Optional ByVal pClass As String = "", Optional ByVal pClassID As String = "",
                              Optional ByVal pDC As String = "",
                              Optional ByRef pJournalEntryAdd As Intuit.Ipp.Data.JournalEntry = Nothing,
                              Optional ByVal pDepartment As String = "", Optional ByVal pDepartmentId As String = "", Optional ByVal pAllowZero As Boolean = False,
                              Optional ByRef pOutReason As String = "") As Boolean
        Dim rVal As Boolean
        Dim hint As String = "", ListIDOut As String = ""

        On Error GoTo ErrHandler
        pOutReason = ""
        fnDebug("Journal Entry line Add Sub Entred " & pAccnt & " " & pAmt & " " & pDate, 5, False, True, True, False, False)
        If pLineAR Is Nothing Then pLineAR = New List(Of Line)

        ' A new header is started when none was passed or when Doing has changed since the last
        ' JournalEntryAddSub. Because that call replaces pLineAR, lines added to the list before
        ' this point are not kept.
        If pJournalEntryAdd Is Nothing OrElse Doing <> "L" Then


            If Not JournalEntryAddSub(pJournalEntryAdd, pDate, pLineAR, "", pRefNo, True, Nothing, "", "", "", "", pOutReason) Then GoTo ExitNow
        End If   ' pJournalEntryAdd

        If pName <> "" OrElse pNameID <> "" Then


            ' When the name type is unknown, EntityQuerySub resolves it, filling pNameTypeStr and
            ' ListIDOut. A failed lookup aborts with a reason naming both the name and the ID.
            If pNameTypeStr = "" Then
                If Not EntityQuerySub(pName, pNameID, "", Nothing, Nothing, pNameTypeStr, "", ListIDOut, False, True, "", 0, Nothing, pOutReason) Then
                    pOutReason = "Name " & pName & " Id=" & pNameID & " not found " : GoTo ExitNow
                End If
            End If


            ' The looked-up ID is used only when the caller gave none. It is filled only when the
            ' type lookup ran, so a caller passing a name type and no ID sends an empty name ID.
            If pNameID = "" Then pNameID = ListIDOut

        End If
        ' QB does not support one line debit and one credit. manual journal must be all debit or all credit, not mix.
        ' at this point it is assumed that the pos amt is the debit and neg the credit, thisis the natural debit credit situation
        ' and we should change to that in row. and set the DC flag correctly.
        '           negative amt is a credit the rows sign should be reversed
        If Val(pAmt) = 0 AndAlso Not pAllowZero Then
            ' A zero amount is rejected unless pAllowZero is set. This includes non-numeric text,
            ' which Val reads as 0.
            pOutReason = "Amt 0" : GoTo ExitNow
        ElseIf Val(pAmt) < 0 OrElse pDC = "C" Then ' Credit

            ' The amount is negated before going to the credit helper, so "-250" becomes a credit
            ' of 250. With pDC "C" and a positive "100", the helper receives -100. The credit and
            ' debit helpers take the account and date arguments in different positions.
            rVal = JournalEntryCreditLineAddSub(-CDbl(pAmt), pLineAR, pDate, pMemo, pAccnt, pOutInAccntID, pName, pNameID, pNameTypeStr, pClass, pClassID, pDepartment, pDepartmentId, "", "", Nothing, pAllowZero, pOutReason)
        Else
            ' Positive amounts go unchanged, as text, to the debit helper.
            rVal = JournalEntryDebitLineAddSub(pAmt, pLineAR, pAccnt, pOutInAccntID, pDate, pMemo, pName, pNameID, pNameTypeStr, pClass, pClassID, pDepartment, pDepartmentId, "", "", Nothing, pAllowZero, pOutReason)
        End If


ExitNow:
        fnDebug("Journal Entry Line Add Sub Exit " & rVal & " " & pOutReason, 5, False, True, True, False, False)
        Return rVal

' Same pattern as JournalEntryAddSub: qbErrNotInVer errors resume at the next statement and
' testing mode stops and retries. Anything else is reported, with the message in pOutReason, and
' exits through ExitNow.
ErrHandler:
        Ern = Err.Number : Erd = Err.Description
        Msg = "JEAS Err=" & Erd & " " & Erd
        If MyTesting Then Stop : Resume
        If Err.Number = qbErrNotInVer Then Resume Next
        Msg = "Unable to process JE Line row#=& row & " & Msg
        pOutReason = Msg
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", vbYesNo, vbNo, False, False, True, 1, True, Nothing)
        Resume ExitNow

    End Function

#End Region


End Class
