' Builds account transfers and their lines, and looks up customer emails, all against id and name
' arrays held outside these methods. QBAPITransferAddSub fills a Transfer object but does not send
' it. It resolves the from account, to account, class, department and currency through
' GetAccountNdx, GetClassNdx, GetDepartmentNdx and GetCurrencyNdx, either from name to id or from
' id to name, and writes both values back through the ByRef arguments. QBAPITransferLineAddSub
' appends an amount line, optionally linked to an invoice, to a list held by the caller. Errors go
' to VB On Error handlers that log them and return False.
Imports DevDefined.OAuth.Consumer
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Exception

Imports System.Security.Cryptography
Imports System.Web


Imports Intuit.Ipp.LinqExtender
Imports System.Math
Imports System.Convert

Partial Public Class QBAPIV3Cl

    ''' <summary>
    ''' Looks up a customer's email in CustomerIDAR and CustomerEmailAR, which are read at the same
    ''' index. It returns "" with a reason when the id is empty or absent, and logs only in those
    ''' cases.
    ''' </summary>
    Shared Function GetEmailFromCustomerId(pId As String, Optional ByRef pOutReason As String = "") As String
        '--------------------------------------------

        Dim I As Int32
        Dim FoundI As Int32
        Dim Emid As String = ""

        If pId = "" Then
            pOutReason = "Bad ID " & pId
            GoTo EndRoutine
        End If
        ' -333 marks not found; any non-negative index is a hit.
        FoundI = -333

        ' IndexOf supplies a starting point, so the loop usually stops at once. A miss returns -1,
        ' which is reset to 0 so the loop scans the whole array instead; empty entries are
        ' skipped.
        I = Array.IndexOf(CustomerIDAR, pId)
        If I < 0 Then I = 0

        For I = I To CustomerIDAR.Length - 1
            If CustomerIDAR(I) = "" Then Continue For
            If pId = CustomerIDAR(I) Then
                FoundI = I
                Exit For
            End If
        Next
        ' If id "99" is absent, FoundI stays -333, so the reason ends with "ret=-333" and the
        ' email is "".
        If FoundI > -1 Then Emid = CustomerEmailAR(FoundI) Else pOutReason = "ID " & pId & " not found ret=" & FoundI
EndRoutine:
        If Emid = "" OrElse pOutReason <> "" Then fnDebug("Get Email From Customer Id Exit " & Emid & " " & pOutReason, 5, False, True, True, False, False)
        GetEmailFromCustomerId = Emid
    End Function

    ''' <summary>
    ''' Fills pOutTransfer and returns True only after every supplied reference resolves. For each
    ''' reference, an empty id means the name is looked up to get the id; otherwise the id is looked
    ''' up to get the full name. Both are written back, so the caller ends up with the matching
    ''' pair. Any lookup miss jumps to EndRoutine with a reason and False, leaving a partly filled
    ''' object.
    ''' </summary>
    Shared Function QBAPITransferAddSub(ByRef pOutTransfer As Transfer,
                                 pAmtDec As Decimal,
                                 pAccountFrom As String,
                                 pAccountTo As String,
                                 Optional ByRef pOutInAccountFromId As String = "",
                                 Optional ByRef pOutInAccountToId As String = "",
                                 Optional pDocNo As String = "",
                                 Optional ByRef pOutId As String = "",
                                 Optional ByRef pOutSyncToken As String = "",
                                 Optional pClass As String = "",
                                 Optional ByRef pOutInClassID As String = "",
                                 Optional pDepartment As String = "",
                                 Optional ByRef pOutInDepartmentID As String = "",
                                 Optional pCurrency As String = "",
                                 Optional ByRef pOutInCurrencyID As String = "",
                                 Optional pPrivateNote As String = "",
                                 Optional pDate As Date = Nothing,
                                 Optional pTxnSource As String = "",
                                 Optional pDoNow As Boolean = True,
                                 Optional ByRef pOutReason As String = "") As Boolean

        Dim TheErr As Integer
        Dim i As Integer

        Dim Msg, TmpS As String

        Dim NdxI As Integer
        Dim NdxC As Integer
        Dim NdxL As Integer
        Dim NdxNC As Integer
        Dim Email As String
        Dim NewTransaction As Transfer
        Dim TmpPrec As Decimal

        '----------------------------------------------
        On Error GoTo LocalError
        ' Outputs are cleared before anything can fail, so a False return never carries an old Id
        ' or SyncToken.
        pOutReason = ""
        pOutId = ""
        pOutSyncToken = ""

        pOutTransfer = New Transfer

        fnDebug("QuickBooks API Common Sales Add Sub Entered From=" & pAccountFrom & "/" & pOutInAccountFromId & " to=" & pAccountTo & "/" & pOutInAccountToId, 5, False, True, True, False, False)

        Msg = "" 'error msg to user
        Email = "" '20101026
        NewTransaction = Nothing
        TmpS = ""
        Email = "" 'omit email stuff from transfer 10/2/13
        TmpS = ""
        pOutReason = ""
        pOutId = ""
        pOutSyncToken = ""

        ' Only the destination account is mandatory. The source may be omitted entirely, in which
        ' case FromAccountRef stays unset.
        If pAccountTo = "" AndAlso pOutInAccountToId = "" Then
            pOutReason = "Account to missing "
            GoTo EndRoutine
        End If

        'add the data
        pOutTransfer.Amount = pAmtDec
        pOutTransfer.AmountSpecified = True

        pOutTransfer.PrivateNote = pPrivateNote

        ' For a Date, Nothing is Date.MinValue, so any supplied date passes and an omitted one
        ' leaves TxnDate unspecified.
        If (pDate > Nothing) Then
            pOutTransfer.TxnDate = pDate
            pOutTransfer.TxnDateSpecified = True
        End If

        pOutTransfer.DocNumber = pDocNo
        pOutTransfer.TxnSource = pTxnSource

        'FIND THE ACCOUNT IN the system
        '=========================================================================
        'SEE IF ACCOUNT FROM THAT COMES IN is Id or Name
        'If Name then try to get Id from AR and set for response
        'If Id then try get name and set for response

        If pAccountFrom <> "" OrElse pOutInAccountFromId <> "" Then
            ' A supplied id takes precedence over the name. For example, a name with id "35" ends
            ' up renamed to whatever AccountFNAR holds for account 35.
            If pOutInAccountFromId = "" Then 'originally came in so set it
                ' A negative index means no match; otherwise it indexes AccountIDAR and
                ' AccountFNAR together.
                NdxI = GetAccountNdx(pAccountFrom, False, "", True, "", CType(-3, AccountTypeEnum), False, CType(0, AccountTypeEnum), True, "", "", Nothing, "true", pOutReason)
                If NdxI < 0 Then
                    pOutReason = "Account From not found " & pAccountFrom
                    GoTo EndRoutine
                End If
                pOutInAccountFromId = AccountIDAR(NdxI)

            Else 'it was not empty so search the Id's
                NdxI = GetAccountNdx("", False, pOutInAccountFromId, True, "", CType(-3, AccountTypeEnum), False, CType(0, AccountTypeEnum), True, "", "", Nothing, "true", pOutReason)
                If NdxI < 0 Then
                    pOutReason = "Account From Id not found " & pAccountFrom & "/" & pOutInAccountFromId
                    GoTo EndRoutine
                End If
                pAccountFrom = AccountFNAR(NdxI)
            End If

            pOutTransfer.FromAccountRef = New ReferenceType With {.name = pAccountFrom, .Value = pOutInAccountFromId}
        End If

        ' Same name-or-id resolution as the source account, writing the other half back for the
        ' caller.
        If pAccountTo <> "" OrElse pOutInAccountToId <> "" Then
            If pOutInAccountToId = "" Then 'originally came in so set it
                NdxI = GetAccountNdx(pAccountTo, False, "", True, "", CType(-3, AccountTypeEnum), False, CType(0, AccountTypeEnum), True, "", "", Nothing, "true", pOutReason)
                If NdxI < 0 Then
                    pOutReason = "Account To not found " & pAccountTo
                    GoTo EndRoutine
                End If
                pOutInAccountToId = AccountIDAR(NdxI)

            Else 'it was not empty so search the Id's
                NdxI = GetAccountNdx("", False, pOutInAccountToId, True, "", CType(-3, AccountTypeEnum), False, CType(0, AccountTypeEnum), True, "", "", Nothing, "true", pOutReason)
                If NdxI < 0 Then
                    pOutReason = "Account To Id not found " & pAccountTo & "/" & pOutInAccountToId
                    GoTo EndRoutine
                End If
                pAccountTo = AccountFNAR(NdxI)
            End If
            pOutTransfer.ToAccountRef = New ReferenceType With {.name = pAccountTo, .Value = pOutInAccountToId}

        End If


        'ITEM CLASS
        'Find the ITEM Class  ID in the item Array
        'can be passed either in Name or Text value
        If pClass <> "" OrElse pOutInClassID <> "" Then
            ' Class resolution follows the same rule: an id, when given, wins, and the name is
            ' refreshed from ClassFNAR.
            If pOutInClassID = "" Then 'orginal name was supplied so get class id - else don't do Id from name
                NdxI = GetClassNdx(pClass, "", pOutReason)
                If NdxI < 0 Then
                    pOutReason = "Class not found " & pClass
                    GoTo EndRoutine
                End If
                pOutInClassID = ClassIDAR(NdxI)
            Else 'it was not empty so search the Id's
                NdxI = GetClassNdx("", pOutInClassID, pOutReason)
                If NdxI < 0 Then
                    pOutReason = "Class Id not found " & pClass & "/" & pOutInClassID
                    GoTo EndRoutine
                End If
                pClass = ClassFNAR(NdxI)
            End If

            pOutTransfer.ClassRef = New ReferenceType With {.name = pClass, .Value = pOutInClassID}
        End If


        'DEPARTMENT
        'Find the ITEM Department  ID in the item Array
        'can be passed either in Name or Text value
        If pDepartment <> "" OrElse pOutInDepartmentID <> "" Then
            ' Department lookups use DepartmentIDAR and DepartmentFNAR with the same precedence as
            ' accounts and classes.
            If pOutInDepartmentID = "" Then 'orginal name was supplied so get dept id - else don't do Id from name
                NdxI = GetDepartmentNdx(pDepartment, "", False, True, pOutReason)
                If NdxI < 0 Then
                    pOutReason = "Department not found " & pDepartment
                    GoTo EndRoutine
                End If
                pOutInDepartmentID = DepartmentIDAR(NdxI)

            Else 'it was not empty so search the Id's
                NdxI = GetDepartmentNdx("", pOutInDepartmentID, False, True, pOutReason)
                If NdxI < 0 Then
                    pOutReason = "Department Id not found " & pDepartment & "/" & pOutInDepartmentID
                    GoTo EndRoutine
                End If
                pDepartment = DepartmentFNAR(NdxI)
            End If

            pOutTransfer.DepartmentRef = New ReferenceType With {.name = pDepartment, .Value = pOutInDepartmentID}
        End If

        'Currency
        'Find the ITEM Currency  ID in the item Array
        'can be passed either in Name or Text value
        If pCurrency <> "" OrElse pOutInCurrencyID <> "" Then
            ' Currency lookups use CurrencyIDAR and CurrencyFNAR with the same precedence.
            If pOutInCurrencyID = "" Then 'orginal name was supplied so get currency id - else don't do Id from name
                NdxI = GetCurrencyNdx(pCurrency, "", False, True, pOutReason)
                If NdxI < 0 Then
                    pOutReason = "Currency not found " & pCurrency
                    GoTo EndRoutine
                End If
                pOutInCurrencyID = CurrencyIDAR(NdxI)

            Else 'it was not empty so search the Id's
                NdxI = GetCurrencyNdx("", pOutInCurrencyID, False, True, pOutReason)
                If NdxI < 0 Then
                    pOutReason = "Currency Id not found " & pCurrency & "/" & pOutInCurrencyID
                    GoTo EndRoutine
                End If
                pCurrency = CurrencyFNAR(NdxI)
            End If

            pOutTransfer.CurrencyRef = New ReferenceType With {.name = pCurrency, .Value = pOutInCurrencyID}
        End If

        'PrivateNote
        pOutTransfer.PrivateNote = pPrivateNote

        ' Reached only when no check jumped out, so this is the only place the result becomes
        ' True.
        QBAPITransferAddSub = True 'all systems go


EndRoutine:
        fnDebug("QuickBooks API Common Sales Add Sub Exit " & QBAPITransferAddSub & " " & pOutReason & " Id=" & pOutId, 5, False, True, True, False, False)

        Exit Function

' Runtime errors record their number, description and WhereAt in the reason. Under MyTesting,
' execution stops in the debugger and L picks retry (0) or skip (1). Otherwise control resumes at
' EndRoutine and the result stays False.
LocalError:
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "QuickBooks API Transfer Add Sub Err=" & Ern & " " & Erd & " Where=" & WhereAt
        If MyTesting Then
            L = 0
            Stop
            If L = 0 Then Resume
            If L = 1 Then Resume Next
        End If
        Resume EndRoutine
    End Function

    ''' <summary>
    ''' Appends one amount line to plineAR, creating the list when it is Nothing or when pClear is
    ''' set. A line is built only when an account name or id is given. pPayingId, when present,
    ''' links the line to that invoice.
    ''' </summary>
    Shared Function QBAPITransferLineAddSub(ByRef pTransfer As Transfer, ByRef plineAR As System.Collections.Generic.List(Of Intuit.Ipp.Data.Line),
                                     pAmtDec As Decimal, Optional pAccountName As String = "", Optional ByRef pOutInAccountNameId As String = "",
                                     Optional pDesc As String = Nothing, Optional pClear As Boolean = False, Optional pPayingNo As String = "",
                                     Optional pPayingId As String = "", Optional ByRef pOutReason As String = "") As Boolean

        Dim nextid%
        Dim specialflag As String = ""

        Dim Line As Intuit.Ipp.Data.Line
        Dim acctid As String = ""
        Dim unitprice As Decimal
        Dim qty As Decimal
        Dim linetotal As Decimal
        Dim acctfullname As String = ""
        Dim flag As Boolean = False
        Dim AmtOpen As Decimal

        Dim realmId As String = ""
        Dim errReason As String = ""
        Dim lAccessToken As String = ""
        Dim lAccessTokenSecret As String = ""
        Dim lConsumerKey As String = ""
        Dim lConsumerSecret As String = ""

        Dim service As DataService = Nothing
        Dim serviceContext As ServiceContext = Nothing

        '----------------------------------------------
        On Error GoTo LocalError

        pOutReason = ""

        ' In a web app the realm id is taken from the REST profile before housekeeping; elsewhere
        ' it starts empty.
        If ThisIsAWebApp Then
            realmId = GetMyRestProfile.RealmId
        End If

        'if there is no context then go get one
        If theContext Is Nothing Then
            ' theContext itself is handed to housekeeping here, whereas the time-activity add
            ' passes a local context variable. A failure ends the call with housekeeping's reason.
            If Not QBAPIHouseKeeper(realmId, lAccessToken, lAccessTokenSecret, lConsumerKey, lConsumerSecret, theContext, service, False, Nothing, pOutReason) Then GoTo EndRoutine
        End If

        ' With neither account name nor id there is nothing to add, so this empty branch returns
        ' False with an empty reason.
        If pAccountName = "" AndAlso pOutInAccountNameId = "" Then

        Else

            Line = New Intuit.Ipp.Data.Line

            ' pClear drops the caller's existing list reference and starts a new one, so earlier
            ' lines are not carried into the new list.
            If pClear OrElse plineAR Is Nothing Then
                fnDebug("pLinear was nothing - creating now ", 5, False, True, True, False, False)
                plineAR = New Generic.List(Of Intuit.Ipp.Data.Line)
            End If

            unitprice = pAmtDec
            Dim lnkList As List(Of Intuit.Ipp.Data.LinkedTxn)
            Dim t As LinkedTxn
            Dim lineex As Collections.Generic.List(Of Intuit.Ipp.Data.Line)
            Dim LinkedTxnAR() As LinkedTxn

            'write it only if passed
            If Not String.IsNullOrEmpty(pDesc) Then
                Line.Description = pDesc
            End If

            Line.Amount = unitprice
            Line.AmountSpecified = True

            ' When a paying id is given, the line gets a one-element LinkedTxn array naming that
            ' transaction with type "Invoice".
            If Not String.IsNullOrEmpty(pPayingId) Then
                'LinkedTxn
                lnkList = New List(Of Intuit.Ipp.Data.LinkedTxn)
                t = New LinkedTxn
                t.TxnId = pPayingId
                t.TxnType = "Invoice"
                lnkList.Add(t)

                lineex = New Collections.Generic.List(Of Intuit.Ipp.Data.Line)

                'Create a barebones line and add the linked item to the line.
                ReDim LinkedTxnAR(0)
                Line.LinkedTxn = LinkedTxnAR
                Line.LinkedTxn(0) = t
                lineex.Add(Line)
            End If

            ' The line is added whether or not it is linked.
            plineAR.Add(Line)
            AmtOpen = 0
            QBAPITransferLineAddSub = True

        End If

EndRoutine:
        fnDebug("AB API Add Transfer Line Exit " & QBAPITransferLineAddSub & " " & pOutReason, 5, False, True, True, False, False)

        Exit Function

LocalError:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "AB API Add Transfer Line Err=" & Ern & " " & Erd
        ' Error 438 and qbErrNotInVer are treated as skippable. Resume Next moves past the
        ' statement that raised them, so the line is still built.
        If Ern = qbErrNotInVer Or Ern = 438 Then
            If MyTesting Then Stop
            Resume Next
        End If
        ' Under MyTesting, L chooses retry (0), return False (1) or skip (2).
        If MyTesting Then
            L = 0
            Stop
            If L = 0 Then Resume
            If L = 1 Then Return False
            If L = 2 Then Resume Next
        End If

        ' Other errors set the reason and are reported through DoErrorsNoReturnStd. If the shared
        ' RetB shows Cancel, the main form message is set before the call returns False.
        Msg = "Unable to complete Transfer Line Add " & vbNewLine & Msg
        pOutReason = Msg
        pOutReason = Msg
        DoErrorsNoReturnStd(Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
        If RetB = MsgBoxResult.Cancel Then formMainlblMsgText = "Operation aborted (ILA38)"
        Resume EndRoutine
    End Function
End Class
