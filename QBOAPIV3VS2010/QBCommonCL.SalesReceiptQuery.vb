' Looks up sales receipts through the QBAPIV3Cl helper and hands the first match back to the
' caller. SalesReceiptQuerySub resets its ByRef outputs, passes the caller's item collection to
' CollectionClear and calls QBOpen. It then sends its filters to
' QBAPIV3Cl.QBAPISalesReceiptQuerySub. When the result is not empty, the first receipt goes into
' pOutRetObj and every element of nameQuery is copied into pOutCollection. Results and failure
' text go back through ByRef parameters, and the Boolean return says whether anything was found.
' Errors from any step go to ErrHandler, which reports them through DoErrorsNoReturnStdCancel and
' returns False. EstimateAddSub returns False without touching its arguments.
Option Strict Off
Option Explicit On
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Exception
Imports System.Web
Imports Intuit.Ipp.Security

Imports Intuit.Ipp.QueryFilter

Imports DevDefined.OAuth.Framework

Partial Public Class QBCommonCL

#Region "SalesReceipt Query"

    '
    'Not tested,
    Function SalesReceiptQuerySub(Optional ByRef pName As String = "" _
    , Optional ByRef pRefNo As String = "" _
    , Optional ByRef pGetLines As Boolean = True _
    , Optional ByRef pShipMeth As String = "" _
    , Optional ByRef pTxnID As String = "" _
    , Optional ByRef pGetLinked As Boolean = True _
    , Optional ByRef pFromTxnDate As String = "" _
    , Optional ByRef pToTxnDate As String = "" _
    , Optional ByRef pPending As String = "" _
    , Optional ByRef pFromModDate As String = "" _
    , Optional ByRef pFromModTime As String = "" _
    , Optional ByRef pToModDate As String = "" _
    , Optional ByRef pToModTime As String = "" _
    , Optional ByRef pReportErr As Boolean = False _
    , Optional ByRef pColItems As Collection = Nothing _
    , Optional ByRef pListID As String = "" _
    , Optional ByRef pOutCollection As Collection = Nothing _
    , Optional ByRef pOutRetObj As Intuit.Ipp.Data.SalesReceipt = Nothing _
    , Optional ByRef pOutReason As String = "") As Boolean

        'sales receipt Query
        'pName      -           Only 1 name can be passed
        'pRefNo     -           Reference num (invoice or check num).
        'pGetlines  -           may as well always be true

        On Error GoTo ErrHandler
        ' eRet carries the result through every exit. It starts False and becomes True only when
        ' the helper returns at least one receipt. EarlyExit copies it into the return value.
        Dim eRet As Boolean

        Dim enum1 As Short
        Dim i As Long

        Dim erstr As String
        Dim lListIdx As Short

        ' nameQuery is an Object that starts as Nothing and is handed to the helper, then
        ' iterated. Under Option Strict Off the loop over it is late bound.
        Dim nameQuery As Object
        ' Holds the list the helper returns. Only its first element is used; the full set given to
        ' the caller comes from nameQuery instead.
        Dim QueryRetList As List(Of Intuit.Ipp.Data.SalesReceipt)

        ' Logs the main filters and the MyTesting flag at level 5 on entry. EarlyExit logs the
        ' outcome at the same level, so a normal call leaves a matching pair of lines.
        fnDebug("SalesReceipt Query Sub " & pName & ", " & pRefNo & ", " & pFromTxnDate & "-" & pToTxnDate & ", " & MyTesting, 5, False, True, True, False, False)
        ' The outputs are reset before the query runs, so results from an earlier call are
        ' cleared. pOutCollection becomes a fresh Collection even when the search finds nothing.
        pOutReason = ""
        pOutRetObj = Nothing
        pOutCollection = New Microsoft.VisualBasic.Collection

        ' pColItems is passed to CollectionClear at the start, before any result is known.
        CollectionClear(pColItems)
        ' QBOpen runs before the API query on every call. It uses the same argument set as the
        ' terms functions in this class.
        QBOpen("", True, False, "", False, True, "XML", "")

        eRet = False

        ' The filters go to the helper in this order: customer name, transaction id, reference
        ' number, the transaction-date range, then the modification date and time range. After
        ' them come nameQuery and fixed blank, Nothing and True arguments. pOutReason is passed
        ' along as the last argument.
        QueryRetList = QBAPIV3Cl.QBAPISalesReceiptQuerySub(pName, pTxnID, pRefNo, pFromTxnDate, pToTxnDate, pFromModDate, pFromModTime, pToModDate, pToModTime _
                                                   , nameQuery, "", "", Nothing _
                                                   , "", True, pOutReason)

        ' AndAlso keeps Count from being read on a Nothing list. A Nothing or empty list gives
        ' False and skips straight to EarlyExit. A list of three receipts gives True, and the
        ' first of the three is returned.
        eRet = Not (QueryRetList Is Nothing) AndAlso QueryRetList.Count > 0
        If eRet Then
            ' Only element 0 is returned as the single result object. Callers that want every
            ' match read pOutCollection.
            pOutRetObj = QueryRetList.Item(0)

            If pOutCollection Is Nothing Then
                pOutCollection = New Microsoft.VisualBasic.Collection
            End If

            ' Each element of nameQuery is added without a key, in enumeration order. If nameQuery
            ' is still Nothing here, For Each raises a null-reference error and control moves to
            ' ErrHandler. The function then returns False, although pOutRetObj already holds the
            ' first receipt.
            For Each SalesReceiptRet In nameQuery

                pOutCollection.Add(SalesReceiptRet)

            Next

            ' On success, control jumps to EarlyExit, which logs the result and returns eRet, here
            ' True.
            GoTo EarlyExit

            SalesReceiptQuery = New Intuit.Ipp.Data.SalesReceipt
            If DoingQBOE Then
            Else

            End If

            QBAddVal(SalesReceiptQuery.Id, pListID, False, "")
            If Len(pTxnID) > 0 Then
                SalesReceiptQuery.Id = pTxnID
            ElseIf Len(pRefNo) = 0 And Len(pTxnID) = 0 Then
                CollectionClear(SalesReceiptCollection)
                CollectionClear(SalesReceiptLineCollection)
                If Len(pFromModDate) > 0 And Len(pToModDate) > 0 Then
                    If CDate(pFromModDate) > CDate(pToModDate) Then
                        Msg = "From Date (" & pFromModDate & ")> To Date (" & pToModDate & "), only From Date used. Click YES to Continue NO to terminate. "
                        fnDebug(Msg, 5, False, True, True, False, False)
                        pOutReason = Msg
                        GoTo EarlyExit
                    End If
                ElseIf Len(pFromModDate) = 0 And Len(pToModDate) > 0 Then
                End If

                If Len(pFromTxnDate) > 0 And Len(pToTxnDate) > 0 Then
                    If CDate(pFromTxnDate) > CDate(pToTxnDate) Then
                        Msg = "From Date (" & pFromTxnDate & ")> To Date (" & pToTxnDate & "), only From Date used. Click YES to Continue NO to terminate. "
                        fnDebug(Msg, 5, False, True, True, False, False)
                        pOutReason = Msg
                        GoTo EarlyExit
                        If RetB = MsgBoxResult.No Then
                            CloseEnd()
                        End If
                        pToTxnDate = pFromTxnDate
                    End If

                ElseIf Len(pFromTxnDate) = 0 And Len(pToTxnDate) > 0 Then
                End If

                If Len(pFromTxnDate) Or Len(pToTxnDate) Then
                Else
                End If

            Else
                QBSetVal(SalesReceiptQuery.DocNumber, pRefNo, False, False, False, True, False, "")
            End If
            If pGetLines Then
                If DoingQBOE Then
                Else
                End If
            End If

            If pTxnID = "" Then
                If Len(pName) > 0 Then
                    Dim lCustomerRef As New Intuit.Ipp.Data.ReferenceType
                    lCustomerRef.name = pName
                    SalesReceiptQuery.CustomerRef = lCustomerRef
                End If

            End If

            SalesReceiptRetList = QBAPIV3Cl.QBAPISalesReceiptQuerySub(, , , , , , , , , , , , SalesReceiptQuery)

            rsList = ResponseMsgSetQ.ResponseList
            Response = rsList.Item(0)
            StatusCode = Response.StatusCode
            StatusMessage = Response.StatusMessage
            StatusSeverity = Response.StatusSeverity

            If StatusCode = 0 Or StatusCode = 530 Then
            Else
                Msg = "Error occured.  Status Code = " & Response.StatusCode & ", Status Message = " & Response.StatusMessage & ", Status Severity = " & Response.StatusSeverity
                If Response.StatusCode = 1 Or Response.StatusCode = 500 Then

                    On Error GoTo ErrHandler
                    Msg = "No SalesReceipts were found within  range " & StatusCode & " " & StatusMessage
                    pOutReason = Msg
                    fnDebug("SalesReceipt Query Sub " & Msg, 5, False, True, True, False, False)

                Else
                    If (Response.StatusCode <> 530 Or Not DoingQBOE) Then

                        If Left(LCase(Response.StatusSeverity), 4) = "warn" Then
                        Else
                            pOutReason = Msg
                            GoTo ExitEarly
                        End If

                    Else
                        If Response.StatusCode = 530 And DoingQBOE Then
                            If Response.Detail IsNot Nothing Then
                                SalesReceiptRetList = Response.Detail
                                If SalesReceiptRetList Is Nothing Then
                                Else
                                    GoTo SRRetListOK
                                End If
                            Else
                            End If
                        Else
                        End If


                    End If

ExitEarly:          eRet = False
                    GoTo EarlyExit

                End If

            End If
            SalesReceiptRetList = Response.Detail
SRRetListOK:

            fnDebug("SalesReceipt Query Sub count=" & SalesReceiptRetList.Count, 5, False, True, True, False, False)
            i = 0
            Dim SalesReceiptndx As Integer
            If SalesReceiptRetList IsNot Nothing Then
                For SalesReceiptndx = 0 To SalesReceiptRetList.Count - 1
                    fnDebug("Receiptndx=" & SalesReceiptndx, 5, False, True, True, False, False)
                    SalesReceiptRet = SalesReceiptRetList.Item(SalesReceiptndx)

                    pOutRetObj = SalesReceiptRet
                    If Len(pPending) > 0 Then
                        If pEnding <> pPending Then
                            GoTo ContinueLoop
                        Else

                        End If
                    Else

                    End If

                    If Len(pShipMeth) > 0 Then
                        QBAPIV3Cl.QBGetValRN(SalesReceiptRet.ShipMethodRef, erstr, False, False)
                        If UCase(erstr) = UCase(pShipMeth) Then
                            GoTo OKshipmethod
                        Else
                            GoTo ContinueLoop
                        End If
                    Else
                    End If
OKshipmethod:
                    If pRefNo <> "" Then
                        QBGetVal(SalesReceiptRet.DocNumber, erstr, False, False, False)
                        If UCase(erstr) = UCase(pRefNo) Then
                        Else
                            GoTo ContinueLoop
                        End If
                    Else
                    End If

                    If Len(pRefNo) = 0 And Len(pTxnID) = 0 Then

                        TxnId = SalesReceiptRet.Id
                        EditSequence = SalesReceiptRet.SyncToken
                        If SalesReceiptCollection Is Nothing Then
                        Else
                            SalesReceiptCollection.Add(SalesReceiptRet, TxnId)
                        End If
                    Else
                    End If
                    eRet = True

                    If Not (SalesReceiptRet.Line Is Nothing) Then
                        For Each OrSalesReceiptLineRet In SalesReceiptRet.Line

                            If SalesReceiptRet.Line.Count() > 0 Then
                                If lListIdx < 0 Then
                                    Msg = "SalesReceipt Query Sub Line Count <=0"
                                    fnDebug(Msg, 5, False, True, True, False, False)
                                    pOutReason = Msg
                                    CloseEnd()
                                End If

                            Else
                            End If

                            '============================================================================================
                            Item = ""


                            SalesReceiptLineRet = OrSalesReceiptLineRet
                            SalesReceiptLineGroupRet = OrSalesReceiptLineRet
                            If SalesReceiptLineGroupRet IsNot Nothing Then
                                enum1 = SalesReceiptLineGroupRet.SalesReceiptLineRetList.Count()
                                For enum1 = 0 To CShort(SalesReceiptLineGroupRet.SalesReceiptLineRetList.Count() - 1)
                                    SalesReceiptLineRet = SalesReceiptLineGroupRet.SalesReceiptLineRetList(enum1)

                                    QBGetValID(SalesReceiptLineRet.AnyIntuitObject.ItemRef, erstr)
                                    pColItems.Add(erstr)
                                Next
                            Else
                                QBGetValID(SalesReceiptLineRet.AnyIntuitObject.ItemRef, erstr)
                                pColItems.Add(erstr)
                            End If
                            If SalesReceiptLineRet Is Nothing Then
                            Else
                                If OrSalesReceiptLineRet.AnyIntuitObject.ItemRef IsNot Nothing Then
                                    QBAPIV3Cl.QBGetValRN(OrSalesReceiptLineRet.AnyIntuitObject.ItemRef, Item, True, False)
                                End If

                                If SalesReceiptLineCollection Is Nothing Then
                                Else
                                    SalesReceiptLineCollection.Add(OrSalesReceiptLineRet)
                                End If
                                '========================================================
                                erstr = ""

                            End If

                            i = i + 1
                            If i > 30000 Then
                                Msg = "SalesReceipt Query Sub Next Line Loop encountered"
                                fnDebug(Msg, 5, False, True, True, False, False)
                                pOutReason = Msg
                                GoTo EarlyExit
                                CloseEnd()
                            End If
                        Next
                    Else
                    End If
                    If Not (SalesReceiptRet.Line Is Nothing) AndAlso SalesReceiptRet.Line.Count() >= 0 Then
                    Else
                    End If



ContinueLoop:
                Next
            End If
        Else
        End If
' Common exit for the success, no-result and handled-error paths. It logs eRet and pOutReason,
' then returns eRet.
EarlyExit:
        fnDebug("SalesReceipt Query Sub Exit exit " & eRet & " " & pOutReason, 5, False, True, True, False, False)
        SalesReceiptQuerySub = eRet
        Exit Function
' Err.Number and Err.Description are copied into the shared Ern and Erd fields before any other
' call can reset Err.
ErrHandler:
        Ern = Err.Number
        Erd = Err.Description

        ' When MyTesting is set, execution breaks into the debugger and Resume re-runs the failing
        ' statement. The reporting below is then skipped while testing.
        If MyTesting Then
            Stop
            Resume
        End If
        fnDebug("Sales Receipt Query Sub  Err=" & Ern & " " & Erd, 5, False, True, True, False, False)

        ' Msg is a shared field and is not cleared first, so whatever text it held from an earlier
        ' message follows the fixed prefix.
        Msg = "An internal error has prevented this order from being checked for a duplicate " & vbCrLf & vbCrLf & Msg
        pOutReason = Msg
        pOutReason = Msg
        ' The user sees the message with Yes/No/Cancel wording. The function still returns False
        ' whatever they pick, because control then resumes at EarlyExit.
        DoErrorsNoReturnStdCancel(Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
        SalesReceiptQuerySub = False
        eRet = False
        If MyTesting Then
            On Error GoTo 0
            Resume
        End If
        ' Resume EarlyExit clears the error state and leaves through the normal exit, where eRet
        ' is False.
        Resume EarlyExit
    End Function

#End Region

    ''' <summary>
    ''' Returns False for every call. No parameter is read or written, so ByRef outputs such as
    ''' pName, pOutInListID, pOutAddObj, pCFAR and pOutReason keep whatever the caller passed in.
    ''' </summary>
    Function EstimateAddSub(Optional ByRef pName As String = "" _
    , Optional ByVal pDate As String = "" _
    , Optional ByVal pMemo As String = "" _
    , Optional ByVal pCustomerMsg As String = "" _
    , Optional ByVal pPending As String = "" _
    , Optional ByRef pOutInListID As String = "" _
    , Optional ByVal pTemplate As String = "" _
    , Optional ByVal pTemplateListid As String = "" _
    , Optional ByVal pShipMethod As String = "" _
    , Optional ByVal pRep As String = "" _
    , Optional ByVal pClass As String = "" _
    , Optional ByVal pClassListID As String = "" _
    , Optional ByVal pPONum As String = "" _
    , Optional ByVal pTerms As String = "" _
    , Optional ByVal pRefNo As String = "" _
    , Optional ByVal pAllowBlankRefNO As Boolean = False _
    , Optional ByVal pSetToPrint As Boolean = False _
    , Optional ByVal pSetToEmail As Boolean = False _
    , Optional ByVal pPrintStatus As String = "" _
    , Optional ByVal pEmailStatus As String = "" _
    , Optional ByVal pBAddrAR() As String = Nothing _
    , Optional ByVal pSAddrAR() As String = Nothing _
    , Optional ByRef pOutAddObj As Intuit.Ipp.Data.Invoice = Nothing _
    , Optional ByVal pClearAddObj As Boolean = True _
       , Optional ByVal pAllowDups As Boolean = False _
        , Optional ByVal pShipDate As String = "" _
         , Optional ByVal pTaxCode As String = "" _
    , Optional ByVal pTaxItem As String = "" _
    , Optional ByVal pPO As String = "" _
    , Optional ByRef pCFAR() As String = Nothing _
    , Optional ByRef pOutReason As String = "") As Boolean

        Return False
    End Function
End Class
