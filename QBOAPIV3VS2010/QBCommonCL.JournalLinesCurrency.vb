' Adds debit and credit lines to a journal entry, picks the company record out of a query result,
' and names or converts currencies using shared currency arrays. The two line methods create
' pLineAR when it is Nothing and hand every line detail to QBAPIV3Cl.QBAPIJournalEntryLineAddSub
' with PostingTypeEnum.Debit or Credit. On its first call GetCurrencyName runs CurrencyQuerySub on
' the shared CurrencyNameAR, CurrencyCodeAR, CurrencyDecPlacesIntAR, CurrencySymbolAR and
' CurrencyXRateAR arrays and records the result in CurrencyNdx. CurrencyConvertFrom2 uses those
' arrays only while CurrencyNdx is above 0. The currency handlers set CurrencyNdx to -33 and
' continue on error 438 or qbErrNotInVer; other errors fill pOutReason and are shown with
' DoErrorsNoReturn.
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.LinqExtender
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Security
Imports System
Imports System.Collections.ObjectModel
Imports System.Collections.Generic
Imports System.Linq
Imports System.ComponentModel

Partial Public Class QBCommonCL


    '-------KeyWord-JournalEntryDebitLineAddSub-----
    Public Function JournalEntryDebitLineAddSub(ByVal pAmt As String, _
                                       ByRef pLineAR As List(Of Line), _
                                       Optional ByVal pAccnt As String = "", _
                                       Optional ByRef pOutInAccntID As String = "", _
                                       Optional ByVal pDate As String = "", _
                                       Optional ByVal pMemo As String = "", _
                                       Optional ByVal pName As String = "", _
                                       Optional ByVal pNameID As String = "", _
                                       Optional ByVal pNameTypeStr As String = "", _
                                       Optional ByVal pClass As String = "", _
                                      Optional ByVal pClassID As String = "", _
                            Optional ByVal pDepartment As String = "", _
                            Optional ByVal pDepartmentId As String = "", _
                            Optional ByVal pTaxCode As String = "", _
                            Optional ByVal pTaxCodeId As String = "", _
                             Optional ByRef pJournalEntryAdd As Intuit.Ipp.Data.JournalEntry = Nothing, _
                                      Optional ByVal pAllowZero As Boolean = False, _
                                       Optional ByRef pOutReason As String = "") As Boolean
        ' Adds one debit line. The amount string, account, date, memo, name, class, department and
        ' tax code (each by name or id) go to QBAPIJournalEntryLineAddSub, with pLineAR,
        ' pJournalEntryAdd and pOutInAccntID passed ByRef. The result is that call's Boolean.
        On Error GoTo ErrorHandler

        Dim line As Intuit.Ipp.Data.Line
        Dim AmtDbl As Double
        Dim DebitBool As Boolean
        Dim ExitBool As Boolean

        pOutReason = ""
        Dim DebStr As String = "Journal Entry Debit line Add Sub Entred " + pAccnt + " " + pAmt + " " + pDate
        fnDebug(DebStr, 5, False, True, True, False, False)

        AmtDbl = Val(pAmt)


        ' Creating the list here means the callee always gets a list to add to, and because
        ' pLineAR is ByRef the caller receives the same list for the next line.
        If pLineAR Is Nothing Then
            pLineAR = New List(Of Intuit.Ipp.Data.Line)
        End If

        ' In the callee's order pMemo comes after pNameTypeStr, not after pDate as in this
        ' signature; the blank after pDate and the False before pOutReason are fixed slots.
        DebitBool = QBAPIV3Cl.QBAPIJournalEntryLineAddSub(pJournalEntryAdd, pLineAR, pAmt, PostingTypeEnum.Debit, pAccnt, _
                                           pOutInAccntID, pDate, "", pName, _
                                           pNameID, pNameTypeStr, pMemo, pClass, pClassID, pDepartment, pDepartmentId, pTaxCode, pTaxCodeId, pAllowZero, False, pOutReason)
        DebStr = "Journal Entry Debit Line Add Sub Exit " + CStr(DebitBool) + " " + pOutReason
        Call fnDebug(DebStr, 5, False, True, True, False, False)
        Return DebitBool


' In testing, Stop is followed by Resume, which retries the failing line. qbErrNotInVer errors
' carry on at the next line. Any other error sets pOutReason, is shown, and returns ExitBool,
' which keeps its default False.
ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Journal Entry Debit Line Add Sub err=" + CStr(Ern) + " " + Erd + vbNewLine + WhereAt
        If MyTesting = True Then
            Stop
            Resume
        End If
        If Err.Number = qbErrNotInVer Then
            Resume Next
        End If
        Msg = "Unable to process JE Debit Line row#=& row " + Msg
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Return ExitBool

    End Function
    '-------KeyWord-JournalEntryCreditLineAddSub-----
    Public Function JournalEntryCreditLineAddSub(ByVal pAmt As String, _
                                          ByRef pLineAR As List(Of Line), _
                                          Optional ByVal pDate As String = "", _
                                          Optional ByVal pMemo As String = "", _
                                          Optional ByVal pAccnt As String = "", _
                                          Optional ByRef pOutInAccntID As String = "", _
                                          Optional ByVal pName As String = "", _
                                          Optional ByVal pNameID As String = "", _
                                             Optional ByVal pNameTypeStr As String = "", _
                                             Optional ByVal pClass As String = "", _
                                             Optional ByVal pClassID As String = "", _
                                        Optional ByVal pDepartment As String = "", _
                                        Optional ByVal pDepartmentId As String = "", _
                                        Optional ByVal pTaxCode As String = "", _
                                        Optional ByVal pTaxCodeId As String = "", _
                                            Optional ByRef pJournalEntryAdd As Intuit.Ipp.Data.JournalEntry = Nothing, _
                                             Optional ByVal pAllowZero As Boolean = False, _
                                        Optional ByRef pOutReason As String = "") As Boolean
        ' Mirror of the debit method with PostingTypeEnum.Credit. Its parameters come in a
        ' different order (pDate and pMemo before pAccnt), so callers must follow this signature,
        ' not the debit one's.
        On Error GoTo ErrorHandler
        pOutReason = ""
        Dim AmtDbl As Double
        Dim CreditBool As Boolean
        Dim ExitBool As Boolean
        Dim line As Intuit.Ipp.Data.Line
        Dim DebInfoStr As String = "Journal Entry Credit line Add Sub Entred " + pAccnt + " " + pAmt + " " + pDate
        fnDebug(DebInfoStr, 5, False, True, True, False, False)

        If pLineAR Is Nothing Then
            pLineAR = New List(Of Intuit.Ipp.Data.Line)
        End If


        CreditBool = QBAPIV3Cl.QBAPIJournalEntryLineAddSub(pJournalEntryAdd, pLineAR, pAmt, PostingTypeEnum.Credit, pAccnt, _
                                           pOutInAccntID, pDate, "", pName, _
                                           pNameID, pNameTypeStr, pMemo, pClass, pClassID, pDepartment, pDepartmentId, pTaxCode, pTaxCodeId, pAllowZero, False, pOutReason)

' ExitFunction is reached by the normal path and by the non-testing error path's Resume, so the
' exit log shows CreditBool, False after a failed call, and the reason.
ExitFunction:
        DebInfoStr = "Journal Entry Credit Line Add Sub Exit " + CStr(CreditBool) + " " + pOutReason
        Call fnDebug(DebInfoStr, 5, False, True, True, False, False)
        Return CreditBool


ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Journal Entry Credit Line Add Sub err=" + CStr(Ern) + " " + Erd + vbNewLine + WhereAt
        If MyTesting = True Then
            Stop
            Return False
            Resume
        End If
        If Err.Number = qbErrNotInVer Then
            Resume Next
        End If
        Msg = "Unable to process JE Credit Line row#=& row " + Msg
        pOutReason = Msg
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Resume ExitFunction

    End Function

    '-------KeyWord-InventoryAdjustmentQuerySub-----
    Public Function InventoryAdjustmentQuerySub(Optional ByRef pItem As String = "", _
                                        Optional ByRef pEntity As String = "", _
                                    Optional ByRef pActive As Object = 1, _
                                    Optional ByRef pFromModDate As String = "", _
                                    Optional ByRef pFromModTime As String = "", _
                                    Optional ByRef pToModDate As String = "", _
                                    Optional ByRef pToModTime As String = "", _
                                       Optional ByRef pFromCreatedDate As String = "", _
                                       Optional ByRef pToCreatedDate As String = "", _
                                       Optional ByRef pItemType As String = "", _
                                       Optional ByRef pTxnIDAR As Object = "", _
                                   Optional ByRef pTxnID As String = "", _
                                      Optional ByRef pReportErr As Boolean = False, _
                                      Optional ByRef pUseIteration As Boolean = True, _
                                      Optional ByRef pIterationMax As Short = 200, _
                                      Optional ByRef pCol As Collection = Nothing, _
                                      Optional ByRef pColLines As Collection = Nothing, _
                                      Optional ByRef pDoCol As Boolean = True, _
                                      Optional ByRef pMatchCriteria As String = "", _
                                         Optional ByRef pAR() As String = Nothing, _
                                       Optional ByRef pOutObjRet As Object = Nothing, _
                                       Optional ByRef pOutReason As String = "") As Boolean
    End Function
    '-------KeyWord-GetCompanyRet-----
    Public Function QBGetCompanyRet(ByVal pCompanyRetList As List(Of Company), ByRef pOutCompanyName As String, Optional ByRef pOutReason As String = "") As Company
        ' Returns the first Company in pCompanyRetList and passes its CompanyName out through
        ' pOutCompanyName. A Nothing or empty list returns Nothing with a reason. The shared
        ' CompanyQuery is replaced with a new, empty Company before the pick.
        Dim meth As Integer = 0
        Dim JnI As Integer = 0
        Dim comp As Integer = 0
        Dim sub2 As Integer = 0
        Dim pos As Integer = 0
        QBGetCompanyRet = Nothing
        On Error GoTo ErrorHandler

        pOutReason = ""
        If pCompanyRetList Is Nothing OrElse pCompanyRetList.Count < 1 Then
            pOutReason = "Company Ret List is nothing or no entries "
            GoTo ExitFunction
        End If

        CompanyQuery = New Company
        QBGetCompanyRet = pCompanyRetList.Item(0)
        pOutCompanyName = QBGetCompanyRet.CompanyName
' The exit log carries " Is nothing " or the list count only when the result is Nothing or a
' reason was set; on a clean pick CntStr stays blank.
ExitFunction:
        Dim CntStr As String = ""
        If QBGetCompanyRet Is Nothing OrElse pOutReason <> "" Then
            If QBGetCompanyRet Is Nothing Then
                CntStr = " Is nothing "
            Else
                CntStr = CStr(pCompanyRetList.Count)
            End If
        End If
        Dim DebStr As String = "QuickBooks Get Company Ret Exit " + CntStr + " " + pOutReason + " " + "Company Name=" + pOutCompanyName
        Call fnDebug(DebStr, 5, False, True, True, False, False)
        Exit Function

' Errors are logged, and control resumes at ExitFunction, so the function returns what it had
' assigned by then, Nothing if the pick itself failed.
ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "QuickBooks Gry Company Ret=" + CStr(Ern) + " " + Erd
        fnDebug(Msg, 5, False, True, True, False, False)
        If MyTesting = True Then
            Stop
            Resume
        End If
        Resume ExitFunction

    End Function
    '-------KeyWord-CurrencyQuerySub-----
    Public Function CurrencyQuerySub(Optional ByRef pName As String = "", _
                                Optional ByRef pListID As String = "", _
                                Optional ByRef pFNAR() As String = Nothing, _
                                Optional ByRef pNmAR() As String = Nothing, _
                                Optional ByRef pCodeAR() As String = Nothing, _
                                Optional ByRef pOutDecimalPlacesAR() As Short = Nothing, _
                                Optional ByRef pOutSymbolAR() As String = Nothing, _
                                Optional ByRef pOutThousandSepAR() As String = Nothing, _
                                Optional ByRef piSymbolPosAR() As String = Nothing, _
                                Optional ByRef pXRateDblAR() As Double = Nothing, _
                                Optional ByRef pCountryAR() As String = Nothing, _
                                Optional ByRef pSDecSepAR() As String = Nothing, _
                                Optional ByRef pCol As Collection = Nothing, _
                                Optional ByRef pOutReason As String = "") As Boolean
        ' Clears pCol and sizes each output array to one element at index 0, since Ndx is 0. It
        ' then returns ExitBool, which stays False because it is not set; GetCurrencyName reacts
        ' to that False by setting CurrencyNdx to -44.
        Dim ExitBool As Boolean
        Dim Ndx As Short
        CollectionClear(pCol)
        ReDim pFNAR(Ndx)
        ReDim pNmAR(Ndx)
        ReDim pCodeAR(Ndx)
        ReDim pCountryAR(Ndx)
        ReDim pOutDecimalPlacesAR(Ndx)
        ReDim pXRateDblAR(Ndx)
        ReDim pSDecSepAR(Ndx)
        ReDim pOutThousandSepAR(Ndx)
        ReDim piSymbolPosAR(Ndx)
        ReDim pOutSymbolAR(Ndx)
        Return ExitBool
    End Function

    '-------KeyWord-GetCurrencyName-----
    Public Function GetCurrencyName(Optional ByRef pCode As String = "", _
                                Optional ByRef pOutNdx As Short = -1, _
                                Optional ByRef pOutReason As String = "") As String

        Dim nameStr As String
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim k As Integer = 0
        Dim m As Integer = 0
        Dim n As Integer = 0
        On Error GoTo ErrorHandler
        ' The function returns pCode unchanged unless a matching code is found.
        GetCurrencyName = pCode
        ' CurrencyNdx 0 means the arrays are not loaded yet. The query then sets it to -44 on
        ' failure or to UBound(CurrencyNameAR), so later calls skip the query. An upper bound of 0
        ' leaves it at 0, and the query runs again on the next call.
        If CurrencyNdx = 0 Then
            If Not CurrencyQuerySub(, , , CurrencyNameAR, CurrencyCodeAR, CurrencyDecPlacesIntAR, CurrencySymbolAR, , , CurrencyXRateAR) Then
                CurrencyNdx = -44
            Else
                CurrencyNdx = UBound(CurrencyNameAR)
            End If

        End If

        ' Codes are compared case-insensitively, and a blank pCode never matches. On a match the
        ' name is returned and the index goes into ThisCurrencyNdx and pOutNdx. Example: pCode
        ' "usd" against code "USD" at index 2 returns that entry's name and pOutNdx 2.
        If CurrencyNdx > 0 Then

            nameStr = UCase(pCode)
            For i = 0 To CurrencyNdx - 1
                If nameStr = UCase(CurrencyCodeAR(i)) And GetCurrencyName <> "" Then
                    GetCurrencyName = CurrencyNameAR(i)
                    ThisCurrencyNdx = i
                    pOutNdx = i
                    Exit For
                End If
            Next
        End If

        Exit Function

ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Get Currency Name Err=" + CStr(Ern) + " " + Erd
        If MyTesting = True Then
            Stop
            If Ern = 438 Or Ern = qbErrNotInVer Then
                CurrencyNdx = -33
                Resume Next
            End If
            Resume
        End If

        ' Error 438 or qbErrNotInVer sets CurrencyNdx to -33 and continues, so later calls skip
        ' both the query (CurrencyNdx is not 0) and the search (it is not above 0).
        If Ern = 438 Or Ern = qbErrNotInVer Then
            CurrencyNdx = -33
            Resume Next
        End If

        pOutReason = Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab + Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)

    End Function
    '-------KeyWord-CurrencyConvert2HomeDbl-----
    Public Function CurrencyConvert2HomeDbl(ByRef pAmtdbl As Double, _
                                   Optional ByRef pOutReason As String = "") As Double

        Dim ExitBool As Boolean
        Dim ExitStr As String = ""
        Dim ResStr As String
        Dim CompanySystemCurrencyStr1 As String = ""
        Dim CompanyHomeCurrencyStr As String = ""
        Dim CurrencyName1Str As String = ""
        Dim CurrencyName2Str As String = ""
        Dim FormatStr As String = ""

        ' Converts an amount to home currency by dividing it by the shared CurrencyXRateInputDbl
        ' and rounding to 2 places. Zero returns 0, and a rate of 0 or less returns the amount
        ' unchanged. Example: 100 at rate 1.25 gives 80, and 10 at rate 3 gives 3.33.
        CurrencyConvert2HomeDbl = pAmtdbl

        On Error GoTo ErrorHandler

        CurrencyConvert2HomeDbl = pAmtdbl
        If pAmtdbl = 0 Then
            CurrencyConvert2HomeDbl = 0
            Exit Function
        End If

        If CurrencyXRateInputDbl <= 0 Then
            CurrencyConvert2HomeDbl = pAmtdbl
            Exit Function
        End If
        CurrencyConvert2HomeDbl = System.Math.Round(pAmtdbl / CurrencyXRateInputDbl, 2)


        Exit Function

ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Currency Convert 2 Home Dbl Err=" + CStr(Ern) + " " + Erd
        If MyTesting = True Then
            Stop
            If Ern = 438 Or Ern = qbErrNotInVer Then
                CurrencyNdx = -33
                Resume Next
            End If
            Resume
        End If

        If Ern = 438 Or Ern = qbErrNotInVer Then
            CurrencyNdx = -33
            Resume Next
        End If

        pOutReason = Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab + Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)

    End Function
    '-------KeyWord-CurrencyConvertFrom2-----
    Public Function CurrencyConvertFrom2(ByRef pAmtStr As String, _
                                          ByRef pCurrencyNameFrom As String, _
                                          ByRef pCurrencyNameTo As String, _
                                           Optional ByRef pCurrencyFromNdx As Integer = -3, _
                                      Optional ByRef pCurrencyToNdx As Integer = -3, _
                                       Optional ByRef pOutAmtStr As String = "", _
                                       Optional ByRef pOutReason As String = "") As Double

        Dim ExitStr As String = ""
        Dim CompanySystemCurrencyStr1 As String
        Dim ReportCurrencyCodeStr As String = ""
        Dim TargetCurrencyNameStr As String = ""
        Dim TargetCurrencyCodeStr As String = ""
        Dim FormatStr As String = ""
        Dim i As Integer
        Dim NewAmtDbl As Double
        Dim FromCurrencyCode As String = ""
        Dim ToCurrencyCode As String = ""

        On Error GoTo ErrorHandler

        ' The result starts as Val(pAmtStr) and pOutAmtStr as the input text, so each early exit
        ' returns the amount unconverted. That happens when the arrays are not loaded (CurrencyNdx
        ' 0 or less), the amount is zero, a name is blank, or both names are the same.
        CurrencyConvertFrom2 = Val(pAmtStr)
        pOutAmtStr = pAmtStr
        If CurrencyNdx <= 0 Then Exit Function

        If Val(pAmtStr) = 0 Then Exit Function

        If pCurrencyNameFrom = "" Or pCurrencyNameTo = "" Or pCurrencyNameFrom = pCurrencyNameTo Then Exit Function

        NewAmtDbl = Val(pAmtStr)

        ' The names are matched case-insensitively against CurrencyNameAR, not the code array. D1,
        ' D2, L1 and L2 are shared fields preset to -3, so a currency that is not found keeps a
        ' negative rate.
        FromCurrencyCode = UCase(pCurrencyNameFrom)
        ToCurrencyCode = UCase(pCurrencyNameTo)

        D1 = -3
        D2 = -3

        L1 = -3
        L2 = -3

        For i = 0 To CurrencyNdx - 1
            If FromCurrencyCode = UCase(CurrencyNameAR(i)) Then
                D1 = CurrencyXRateAR(i)
                L1 = i
            End If
            If ToCurrencyCode = UCase(CurrencyNameAR(i)) Then
                D2 = CurrencyXRateAR(i)
                L2 = i
            End If
        Next
        ' A matched currency whose rate is 0 is treated as rate 1.
        If D1 = 0 Then
            D1 = 1.0#
        End If
        If D2 = 0 Then
            D2 = 1.0#
        End If

        ' If either currency was not found its rate is still -3, and the amount goes back
        ' unconverted.
        If D1 < 0 Or D2 < 0 Then
            Exit Function
        End If


        ' The amount is divided by the source rate, multiplied by the target rate, and rounded to
        ' the target's decimal places. Example: 100 with from-rate 2 and to-rate 1.5 gives 100 / 2
        ' * 1.5 = 75.
        D3 = NewAmtDbl / D1
        D3 = D3 * D2
        CurrencyConvertFrom2 = System.Math.Round(D3, CurrencyDecPlacesIntAR(L2))

        ' The output text uses the target's decimal places, or CurrencyHomeDecDigits when the
        ' target has 0; with 2 places, 75 becomes "75.00".
        i = CurrencyHomeDecDigits
        If CurrencyDecPlacesIntAR(L2) > 0 Then
            i = CurrencyDecPlacesIntAR(L2)
        End If
        FormatStr = "0." + New String("0"c, i)

        pOutAmtStr = Format(CurrencyConvertFrom2, FormatStr)

        Exit Function

ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Currency Convert Input 2 Purchase Err=" + CStr(Ern) + " " + Erd
        If MyTesting = True Then
            Stop
            If Ern = 438 Or Ern = qbErrNotInVer Then
                CurrencyNdx = -33
                Resume Next
            End If
            Resume
        End If

        If Ern = 438 Or Ern = qbErrNotInVer Then
            CurrencyNdx = -33
            Resume Next
        End If

        pOutReason = Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab + Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)

    End Function

    '-------KeyWord-CurrencyConvertPurchase-----
    Public Function CurrencyConvertPurchase(ByRef pAmtStr As String, _
                                          ByRef pName As String, _
                                           Optional ByRef pCurrencyFromNdx As Integer = -3, _
                                      Optional ByRef pCurrencyToNdx As Integer = -3, _
                                       Optional ByRef pOutAmtStr As String = "", _
                                        Optional ByRef pCurrencyInHome As Boolean = False, _
                                        Optional ByRef pItem As String = "", _
                                       Optional ByRef pOutReason As String = "") As Double

        Dim DebStr As String
        Dim ExitBool As Boolean
        Dim ExitStr As String = ""
        Dim ResStr As String
        Dim CompanySystemCurrencyStr1 As String
        Dim ReportCurrencyCodeStr As String = ""
        Dim TargetCurrencyNameStr As String = ""
        Dim TargetCurrencyCodeStr As String = ""
        Dim FormatStr As String = ""

        ' Returns whatever FixVal(pAmtStr, False, True) gives; no rate from the shared currency
        ' arrays is applied, so the name, index and home-currency arguments do not change the
        ' result.
        On Error GoTo ErrorHandler

        Return FixVal(pAmtStr, False, True)

ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Currency Convert Input 2 Purchase Err=" + CStr(Ern) + " " + Erd
        If MyTesting = True Then
            Stop
            ' In testing, a non-version error returns the function's current value after Stop,
            ' which is 0 unless it has been set.
            If Ern = 438 Or Ern = qbErrNotInVer Then
                CurrencyNdx = -33
                Resume Next
            End If
            Return CurrencyConvertPurchase
            Resume
        End If

        If Ern = 438 Or Ern = qbErrNotInVer Then
            CurrencyNdx = -33
            Resume Next
        End If

        pOutReason = Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab + Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)

    End Function


End Class
