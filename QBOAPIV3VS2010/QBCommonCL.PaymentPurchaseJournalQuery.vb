' Queries QuickBooks Online through the QBAPIV3Cl wrapper for three kinds of record: bill payments
' made by check, purchase transactions of a given payment type, and journal entries. Each query
' returns a Boolean meaning "something was found" and hands results back through ByRef lists, a
' ByRef single object and an optional VB Collection. CheckQuerySub is a thin front for
' PurchaseQuerySub with the type fixed to Check, while the bill-payment and journal-entry queries
' call their own wrapper methods directly. Failure text travels back in pOutReason.
' PurchaseQuerySub calls QBOpen before querying, so it can be the first call of a session; the
' other two query without it.
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.LinqExtender
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.Exception

Partial Public Class QBCommonCL

    ''' <summary>
    ''' Finds bill payments made by check, optionally narrowed by payee, reference number or range,
    ''' transaction-date range and last-modified range. Returns True only when at least one
    ''' check-type payment ends up in pOutListOf.
    ''' </summary>
    Public Function BillPaymentCheckQuerySub(Optional pName As String = "", Optional pRefNo As String = "", Optional pRefNoFrom As String = "", _
                                             Optional pRefNoTo As String = "", Optional pGetLines As Boolean = True, Optional pShipMeth As String = "", _
                                             Optional ByVal pTxnID As String = "", Optional pGetLinked As Boolean = True, _
                                             Optional pFromTxnDate As String = "", Optional pToTxnDate As String = "", Optional pPending As String = "", _
                                             Optional ByVal pFromModDate As String = "", Optional ByVal pFromModTime As String = "", _
                                             Optional ByVal pToModDate As String = "", Optional ByVal pToModTime As String = "", _
                                             Optional ByRef pColLines As Collection = Nothing, _
                                             Optional pUseIteration As Boolean = True, _
                                             Optional ByVal pIterationMax As Integer = 500, _
                                             Optional ByRef pOutRetObj As Intuit.Ipp.Data.BillPayment = Nothing, _
                                             Optional ByVal pListID As String = "", Optional pWithChildren As Boolean = False, Optional pDoCollection As Boolean = False, _
                                             Optional ByRef pCol As Collection = Nothing, Optional pColClear As Boolean = False, _
                                             Optional pPaidStatus As enPaidStatus = enPaidStatus.psAll, _
                                             Optional pTxnIDAR() As String = Nothing, Optional ByRef pOutTxnID As String = "", _
                                             Optional ByRef pOutEditSequence As String = "", _
                                             Optional ByRef pOutCheckRetList As List(Of Intuit.Ipp.Data.Purchase) = Nothing, _
                                             Optional ByVal pAccntBank As String = "", Optional pOutInAccntBankId As String = "", _
                                             Optional ByVal pAccntAP As String = "", Optional pAccntAPId As String = "", _
                                             Optional ByRef pOutListOf As List(Of Intuit.Ipp.Data.BillPayment) = Nothing, _
                                             Optional ByRef pOutReason As String = "") As Boolean
        ' oRet starts False, so every GoTo TheExit taken before the list is filled returns False,
        ' with pOutReason explaining why.
        Dim oRet As Boolean
        Dim FromModDateTime As String = ""
        Dim ToModDateTime As String = ""

        Dim RetCnt As String = ""
        fnDebug("Bill Payment Check Query Sub Entry Name=" & pName & " Bank=" & pAccntBank & " BankId=" & pOutInAccntBankId & _
                " Refno=" & pRefNo & " RefNo From=" & pRefNoFrom & " RefnoTo=" & pRefNoTo & " From Txn Date=" & pFromTxnDate & _
                " ToTxnDate=" & pToTxnDate & " fromModDate=" & pFromModDate & " fromModTime=" & pFromModTime & " ToModDate=" & pToModDate & _
                " ToModTime=" & pToModTime, 5, False, True, True, False, False)

        ' Modified-date bounds are rebuilt into the text format the query wrapper expects: a date
        ' alone becomes "yyyy-MM-dd", and a date plus time becomes "yyyy-MM-ddTHH:mm:ss". An
        ' unparseable value stops the query with a reason instead of silently widening the range.
        If pFromModDate <> "" Then
            If Not Date.TryParse(pFromModDate, DT1) Then
                pOutReason = "Invalid from Mod date " & pFromModDate
                GoTo TheExit
            End If
            FromModDateTime = Format(DT1, "yyyy-MM-dd")
            If pFromModTime <> "" Then
                ' The time is parsed together with the already normalised date, so a 12-hour time
                ' such as "2:30 PM" comes out as "T14:30:00", with seconds set to 00 when none are
                ' given.
                If Not Date.TryParse(FromModDateTime & " " & pFromModTime, DT1) Then
                    pOutReason = "Invalid from Mod time " & pFromModTime
                    GoTo TheExit
                End If
                FromModDateTime = Format(DT1, "yyyy-MM-dd'T'HH:mm:ss")
            End If
        End If
        ' Same normalisation for the upper bound of the modified range; an empty pToModDate leaves
        ' the range open-ended.
        If pToModDate <> "" Then
            If Not Date.TryParse(pToModDate, DT1) Then
                pOutReason = "Invalid To Mod date " & pToModDate
                GoTo TheExit
            End If
            ToModDateTime = Format(DT1, "yyyy-MM-dd")
            If pToModTime <> "" Then
                If Not Date.TryParse(ToModDateTime & " " & pToModTime, DT1) Then
                    pOutReason = "Invalid To Mod time " & pToModTime
                    GoTo TheExit
                End If
                ToModDateTime = Format(DT1, "yyyy-MM-dd'T'HH:mm:ss")
            End If
        End If

        Dim oRetList As New List(Of Intuit.Ipp.Data.BillPayment)
        ' pOutListOf is replaced with a fresh list on every call that passes date validation, so
        ' results never accumulate across calls through the same ByRef variable.
        pOutListOf = New List(Of Intuit.Ipp.Data.BillPayment)

        ' The combined date-time strings go in the modified-date slots and the separate time slots
        ' are sent empty, since the time is already folded in. pOutRetObj, pOutTxnID,
        ' pOutEditSequence, pCol and the collection flags are handed straight to the wrapper.
        oRetList = QBAPIV3Cl.QBAPIBillPaymentQuerySub(pName, pTxnID, pRefNo, pRefNoFrom, pRefNoTo, PaymentTypeEnum.Check, pFromTxnDate, pToTxnDate, FromModDateTime, ToModDateTime, "", "", pTxnIDAR, pOutTxnID, pOutEditSequence, pOutRetObj, pAccntBank, pOutInAccntBankId, pDoCollection, pColClear, pCol, -4, "1000", pOutReason)
        If oRetList.Count = 0 Then
            pOutReason = "No Records found "
            GoTo TheExit
        End If
        ' Only payments whose PayType is Check are copied to the output, so a result holding only
        ' other pay types still reports False.
        For Each oRet1 As Intuit.Ipp.Data.BillPayment In oRetList
            If oRet1.PayType = BillPaymentTypeEnum.Check Then
                pOutListOf.Add(oRet1)
            End If
        Next

        ' The result is True only for a non-empty filtered list.
        If pOutListOf Is Nothing Then
            oRet = False
        ElseIf pOutListOf.Count <= 0 Then
            oRet = False
        Else
            oRet = True
        End If

TheExit:
        RetCnt = ""
        ' The count is read only when oRet is True, which is the only case where this call is
        ' known to have created pOutListOf.
        If oRet Then
            RetCnt = " Cnt=" & CStr(pOutListOf.Count)
        End If
        fnDebug("Bill Payment Check Query Sub Exit " & CStr(oRet) & " " & pOutReason & RetCnt, 5, False, True, True, False, False)
        Return oRet
    End Function

    ''' <summary>
    ''' Check-only convenience wrapper over PurchaseQuerySub. It fixes the payment type to Check,
    ''' sends empty account filters, and returns PurchaseQuerySub's result and outputs unchanged.
    ''' </summary>
    Public Function CheckQuerySub(Optional pName As String = "", Optional pRefNo As String = "", Optional pGetLines As Boolean = True, Optional pShipMeth As String = "", Optional ByVal pTxnID As String = "", Optional pGetLinked As Boolean = True, Optional pFromTxnDate As String = "", Optional pToTxnDate As String = "", _
                                                                 Optional pPending As String = "", Optional ByVal pFromModDate As String = "", _
                                                                 Optional ByVal pFromModTime As String = "", Optional ByVal pToModDate As String = "", Optional ByVal pToModTime As String = "", _
                                                                 Optional ByRef pColLines As Collection = Nothing, Optional pUseIteration As Boolean = True, Optional ByVal pIterationMax As Integer = 500, _
                                                                 Optional ByRef pOutRetObj As Intuit.Ipp.Data.Purchase = Nothing, _
                                                                 Optional ByVal pListID As String = "", Optional pWithChildren As Boolean = False, Optional pDoCollection As Boolean = False, _
                                                                 Optional ByRef pCol As Collection = Nothing, Optional pColClear As Boolean = False, _
                                                                 Optional pPaidStatus As enPaidStatus = enPaidStatus.psAll, _
                                                                 Optional pTxnIDAR() As String = Nothing, Optional ByRef pOutTxnID As String = "", Optional ByRef pOutEditSequence As String = "", _
                                                                 Optional ByRef pOutCheckRetList As List(Of Intuit.Ipp.Data.Purchase) = Nothing, _
                                                                 Optional ByRef pOutReason As String = "") As Boolean
        CheckQuerySub = Me.PurchaseQuerySub(PaymentTypeEnum.Check, pName, pRefNo, pGetLines, pShipMeth, pTxnID, pGetLinked, pFromTxnDate, pToTxnDate, CStr(pEnding), _
                                                pFromModDate, pFromModTime, pToModDate, pToModTime, _
                                                pColLines, pUseIteration, pIterationMax, pOutRetObj, _
                                                pListID, pWithChildren, pDoCollection, pCol, pColClear, _
                                                pPaidStatus, pTxnIDAR, pOutTxnID, pOutEditSequence, pOutCheckRetList, "", "", "", "", _
                                                pOutReason)
    End Function

    ''' <summary>
    ''' Looks up purchase transactions of the given payment type and returns True when the wrapper
    ''' gives back a non-empty list in pOutCheckRetList. When pDoCollection is set, each result is
    ''' also added to pCol.
    ''' </summary>
    Public Function PurchaseQuerySub(pType As PaymentTypeEnum, Optional pName As String = "", _
                                     Optional pRefNo As String = "", _
                                     Optional pGetLines As Boolean = True, Optional pShipMeth As String = "", _
                                     Optional pTxnID As String = "", Optional pGetLinked As Boolean = True, _
                                     Optional pFromTxnDate As String = "", _
                                     Optional pToTxnDate As String = "", _
                                     Optional pPending As String = "", _
                                     Optional ByVal pFromModDate As String = "", _
                                     Optional ByVal pFromModTime As String = "", _
                                     Optional ByVal pToModDate As String = "", _
                                     Optional ByVal pToModTime As String = "", _
                                     Optional ByRef pColLines As Collection = Nothing, _
                                     Optional ByVal pUseIteration As Boolean = True, _
                                     Optional ByVal pIterationMax As Integer = 500, _
                                     Optional ByRef pOutRetObj As Intuit.Ipp.Data.Purchase = Nothing, _
                                     Optional ByVal pListID As String = "", _
                                     Optional ByVal pWithChildren As Boolean = False, _
                                     Optional pDoCollection As Boolean = False, _
                                     Optional ByRef pCol As Collection = Nothing, _
                                     Optional pColClear As Boolean = False, _
                                     Optional pPaidStatus As enPaidStatus = enPaidStatus.psAll, _
                                     Optional pTxnIDAR() As String = Nothing, Optional ByRef pOutTxnID As String = "", Optional ByRef pOutEditSequence As String = "", _
                                     Optional ByRef pOutCheckRetList As List(Of Intuit.Ipp.Data.Purchase) = Nothing, _
                                     Optional ByVal pAccnt As String = "", Optional ByRef pOutInAccntId As String = "", _
                                     Optional ByVal pAccntAP As String = "", Optional ByRef pOutInAccntAPId As String = "", _
                                     Optional ByRef pOutReason As String = "") As Boolean
        On Error GoTo TheError

        ' Outputs are reset up front, so a caller never sees a transaction ID, edit sequence or
        ' object left over from a previous call when this one finds nothing or fails.
        pOutReason = "" : pOutTxnID = ""
        pOutEditSequence = "" : pOutRetObj = Nothing

        fnDebug("Purchase Query Sub " & pName & ", " & pRefNo & ", " & pFromTxnDate & "-" & pToTxnDate & ", " & CStr(Me.MyTesting), 5, False, True, True, False, False)
        ' WhereAt marks progress for the message built in TheError. QBOpen opens and initialises
        ' the connection if needed before any query is sent.
        WhereAt = "IQS,  Entry " : QBOpen("", True, False, "", False, True, "XML", "")


        pOutCheckRetList = QBAPIV3Cl.QBAPIPurchaseQuerySub(pName, pTxnID, pRefNo, pType, pFromTxnDate, pToTxnDate, pFromModDate, pFromModTime, _
                                                pToModDate, pToModTime, pTxnIDAR, pOutTxnID, pOutEditSequence, Nothing, "", "", pOutReason)

        ' aIsNothingOrEmpty treats both a Nothing list and an empty list as no result, so either
        ' one makes the function return False and skips the collection step.
        PurchaseQuerySub = Not aIsNothingOrEmpty(pOutCheckRetList, "")
        If PurchaseQuerySub Then
            If pDoCollection Then
                ' An existing collection is appended to unless pColClear is set. A Nothing
                ' collection is created new, so pColClear only matters for a collection the caller
                ' already owns.
                If pCol Is Nothing Then
                    pCol = New Collection
                ElseIf pColClear Then
                    pCol.Clear()
                End If

                ' pOutRetObj is used as the loop variable, so after the loop it holds the last
                ' purchase in the list.
                For Each pOutRetObj In pOutCheckRetList
                    pCol.Add(pOutRetObj)
                Next
            End If
        End If
TheExit:

        fnDebug("Purchase Query Sub Exit " & CStr(PurchaseQuerySub) & " " & pOutReason, 5, False, True, True, False, False)
        Exit Function
' Errors from any line after the On Error statement land here. In testing mode execution halts in
' the debugger, and leaving L at 0 retries the failing line. Otherwise the message goes into
' pOutReason, is reported through DoErrorsNoReturn, and control returns through TheExit so the
' exit is still logged.
TheError:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Purchase Query Sub Exit Err=" & CStr(Ern) & " " & Erd & " " & WhereAt
        If Me.MyTesting Then
            L = 0 : Stop
            If L = 0 Then Resume
        End If
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Resume TheExit
    End Function


    ''' <summary>
    ''' Queries journal entries and copies every one returned into pCol, returning True only when
    ''' the list is non-empty. The matching list is left in pOutJournalEntryRetList; pOutTxnID,
    ''' pOutEditSequence and pOutRetObj are passed straight to the wrapper.
    ''' </summary>
    Public Function JournalEntryQuerySub(Optional pName As String = "", Optional pRefNo As String = "", Optional pGetLines As Boolean = True, Optional pShipMeth As String = "", Optional ByVal pTxnID As String = "", Optional pGetLinked As Boolean = True, Optional pFromTxnDate As String = "", Optional pToTxnDate As String = "", _
                                                                 Optional pPending As String = "", Optional ByVal pFromModDate As String = "", _
                                                                 Optional ByVal pFromModTime As String = "", Optional ByVal pToModDate As String = "", Optional ByVal pToModTime As String = "", _
                                                                 Optional ByRef pColLines As Collection = Nothing, Optional pUseIteration As Boolean = True, Optional ByVal pIterationMax As Integer = 500, _
                                                                 Optional ByRef pOutRetObj As Intuit.Ipp.Data.JournalEntry = Nothing, _
                                                                 Optional ByVal pListID As String = "", Optional pWithChildren As Boolean = False, Optional pDoCollection As Boolean = False, _
                                                                 Optional ByRef pCol As Collection = Nothing, Optional pColClear As Boolean = False, _
                                                                 Optional pPaidStatus As enPaidStatus = enPaidStatus.psAll, _
                                                                 Optional pTxnIDAR() As String = Nothing, Optional ByRef pOutTxnID As String = "", Optional ByRef pOutEditSequence As String = "", _
                                                                 Optional ByRef pOutJournalEntryRetList As List(Of Intuit.Ipp.Data.JournalEntry) = Nothing, _
                                                                 Optional ByRef pOutReason As String = "") As Boolean
        pOutJournalEntryRetList = QBAPIV3Cl.QBAPIJournalEntryQuerySub(pName, pTxnID, pRefNo, CType(-3, PaymentTypeEnum), pFromTxnDate, pToTxnDate, pFromModDate, pFromModTime, pToModDate, pToModTime, Nothing, Nothing, Nothing, Nothing, pTxnIDAR, pOutTxnID, pOutEditSequence, pOutRetObj, pOutReason)

        ' pCol is created, and cleared when pColClear is set, on every call before the result is
        ' checked and regardless of pDoCollection. A call that finds nothing can therefore still
        ' leave the caller with an empty collection.
        If pCol Is Nothing Then pCol = New Collection
        If pColClear Then pCol.Clear()
        If Not aIsNothingOrEmpty(pOutJournalEntryRetList, "") Then
            If Not pOutJournalEntryRetList Is Nothing Then
                For Each JournalEntryRet In pOutJournalEntryRetList
                    pCol.Add(JournalEntryRet)
                Next
            End If

            Return True
        End If
        Return False
    End Function
End Class
