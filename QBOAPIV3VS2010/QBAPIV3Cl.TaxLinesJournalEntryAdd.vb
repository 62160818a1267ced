' Builds the tax detail attached to QuickBooks Online transactions and fills the header fields of
' a journal entry. The US path works mostly from cached arrays: the item tax code array, or the
' code index returned by GetTaxCodeNdx used to read TaxCodeIDAR, which QBAPITaxCodeQuerySub fills.
' The non-US path queries the TaxCode entity live and copies its first sales tax rate into a
' single tax line. DoCommonAddr maps fixed slots of a string array onto a PhysicalAddress. Each
' function relies on the shared theContext and TheDataService and reports failure through
' pOutReason, using a common On Error handler built on the shared Ern, Erd, Msg and L.
Imports Microsoft.VisualBasic.ApplicationServices
Imports EDI.Constants
Imports System.Web

Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.QueryFilter

Imports Intuit.Ipp.Utility
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.LinqExtender
Imports DevDefined.OAuth.Consumer
Imports DevDefined.OAuth.Framework
Imports DevDefined.OAuth.Storage.Basic


Imports EDI.DB
Partial Public Class QBAPIV3Cl


    ''' <summary>
    ''' Returns a TxnTaxDetail, or Nothing with pOutReason set when a lookup or amount parse fails.
    ''' pTaxIncludedStr only appears in the debug log here. When a sales item line is passed, its
    ''' TaxCodeRef can also be overwritten.
    ''' </summary>
    Public Shared Function QBAPITaxLineAddUS(ByVal pTaxCode As String, ByVal pTaxCodeID As String, Optional ByVal pTaxIncludedStr As String = "", Optional ByVal pAmtStr As String = "", Optional ByVal pTaxLetQBODo As Boolean = False, Optional ByRef pSalesItemLineDetail As Intuit.Ipp.Data.SalesItemLineDetail = Nothing, Optional ByVal pUpdateItemLine As Boolean = True, Optional ByVal pDefaultTaxCode As String = "", Optional ByVal pSetDefaultTaxCode As Boolean = False, Optional ByRef pOutReason As String = "") As Intuit.Ipp.Data.TxnTaxDetail
        QBAPITaxLineAddUS = Nothing
        Dim lTaxCodeId As String = pTaxCodeID
        Dim lTheDataService As Intuit.Ipp.DataService.DataService = Nothing
        Dim lContext As Intuit.Ipp.Core.ServiceContext = Nothing
        Dim lErrorMessage As String = ""
        Dim lErrorSource As String = ""
        Dim lErrorHelpLink As String = ""
        Dim lErrorStackTrace As String = ""
        Dim lErrorTargetSite As String = ""

        Dim lTaxIdx As Integer
        Dim lTaxDesc As String = ""
        Dim lTaxCode As Intuit.Ipp.Data.TaxCode
        Dim lDecimal As Decimal

        Dim lServiceG As Intuit.Ipp.QueryFilter.QueryService(Of Intuit.Ipp.Data.TaxCode)
        Dim lLine As Intuit.Ipp.Data.Line
        Dim lTaxLineDetail As TaxLineDetail
        Dim lTxnTaxDetail As Intuit.Ipp.Data.TxnTaxDetail

        On Error GoTo ErrorHandler
        CommonStubNew.fnDebug("AB API Tax Line Add US entry country " & QBCountry & " Code=" & pTaxCode & " Id=" & pTaxCodeID & " Amt=" & pAmtStr & " " & pTaxLetQBODo & " Incl=" & pTaxIncludedStr & " DefaultTaxCode=" & pDefaultTaxCode & lTaxDesc, 5, False, True, True, False, False)

        L = 0
        If MyTesting AndAlso L = 1 Then
            Return Nothing
        End If
        lContext = theContext

        lTheDataService = TheDataService

        lServiceG = New Intuit.Ipp.QueryFilter.QueryService(Of Intuit.Ipp.Data.TaxCode)(lContext)

        lTaxCode = New Intuit.Ipp.Data.TaxCode
        lTxnTaxDetail = New Intuit.Ipp.Data.TxnTaxDetail
        lTaxLineDetail = New TaxLineDetail
        ' With no code given, one is chosen in order: the current item's code from ItemXTaxCodeAR
        ' (when a sales line exists and ThisItemNdx is valid), then "Tax" for a nonzero amount,
        ' then the passed id or "Non". In the item path lTaxCodeId receives the code text, not a
        ' numeric id.
        If pTaxCode = "" Then
            If Not pSalesItemLineDetail Is Nothing AndAlso ThisItemNdx > -1 Then
                pTaxCode = ItemXTaxCodeAR(ThisItemNdx)
                lTaxCodeId = pTaxCode
            Else

                ' Val is used as a Boolean here, so any nonzero numeric prefix counts as taxable:
                ' "12.50" gives "Tax", while "0", "" or "abc" fall through because Val returns 0.
                If Val(pAmtStr) Then
                    pTaxCode = "Tax"
                Else
                    If pTaxCodeID <> "" Then
                        ' Val(pAmtStr) is already 0 here. Example: id "5" with amount "" gives
                        ' code "5"; id "5" with amount "0" and pTaxLetQBODo False gives "Non".
                        If pAmtStr = "" OrElse (Val(pAmtStr) = 0 AndAlso pTaxLetQBODo) Then
                            pTaxCode = pTaxCodeID
                        Else
                            pTaxCode = "Non"
                        End If
                    Else
                        pTaxCode = "Non"
                    End If
                End If
            End If
        Else
            ' A named code must already be in the cached tax code arrays. TaxCodeIDAR runs
            ' parallel to TaxCodeAR, so the index gives the matching Id. If the code is not found,
            ' nothing is returned.
            lTaxIdx = GetTaxCodeNdx(pTaxCode, False, "", pOutReason)    'Returns index in Array
            If lTaxIdx < 0 Then
                pOutReason = "Tax Code/Item not found " & pTaxCode
                GoTo ExitPoint
            End If
            pTaxCodeID = TaxCodeIDAR(lTaxIdx)
            lTaxCodeId = pTaxCodeID
        End If
        ' A default tax code is set only at transaction level, when no sales line is passed. If
        ' none is given, it falls back to the code resolved above.
        If pSetDefaultTaxCode AndAlso pSalesItemLineDetail Is Nothing Then
            If pDefaultTaxCode = "" Then
                pDefaultTaxCode = pTaxCode
            End If
            lTxnTaxDetail.DefaultTaxCodeRef = New ReferenceType With {.Value = pDefaultTaxCode}
        End If
        ' The amount is validated only when the caller supplies the tax itself; if QBO computes it
        ' (pTaxLetQBODo True), the text is ignored.
        If pAmtStr <> "" AndAlso pTaxLetQBODo = False Then
            If Decimal.TryParse(pAmtStr, lDecimal) Then

            Else
                pOutReason = "Tax Amount (" & pAmtStr & ") is invalid "
                GoTo ExitPoint
            End If
        End If
        ' When pAmtStr is empty, lDecimal keeps its default of 0, so a TotalTax of 0 is still sent
        ' as specified.
        If pTaxLetQBODo = False Then
            lTxnTaxDetail.TotalTax = lDecimal
            lTxnTaxDetail.TotalTaxSpecified = True
        End If
        If pTaxCode = "" Then
            pTaxCode = lTaxCodeId
        End If
        ' The Value comes from lTaxCodeId. In the "Tax"/"Non" paths this is the pTaxCodeID passed
        ' in, possibly empty, while the name carries the chosen code text.
        lTxnTaxDetail.TxnTaxCodeRef = New ReferenceType With {.Value = lTaxCodeId, .name = pTaxCode}
        lLine = New Intuit.Ipp.Data.Line
        ' The sales line receives the code text (pTaxCode), not lTaxCodeId.
        If pUpdateItemLine AndAlso pSalesItemLineDetail IsNot Nothing Then
            pSalesItemLineDetail.TaxCodeRef = New ReferenceType With {.Value = pTaxCode}
        End If
        QBAPITaxLineAddUS = lTxnTaxDetail
' Reached on success, on an early failure, and from the error handler. The log shows TotalTax, or
' a marker when no detail was built.
ExitPoint:
        lTaxDesc = " >>>>>>> nothing"
        If QBAPITaxLineAddUS IsNot Nothing Then
            lTaxDesc = CStr(QBAPITaxLineAddUS.TotalTax)
        End If
        CommonStubNew.fnDebug("AB API Tax Line Add US Exit " & pOutReason & " Code=" & pTaxCode & " Id=" & pTaxCodeID & " Amt=" & pAmtStr & " Incl=" & pTaxIncludedStr & " DefaultTaxCode" & pDefaultTaxCode & lTaxDesc, 5, False, True, True, False, False)
        Exit Function

' When MyTesting is set, execution pauses at Stop and L selects retry, quit or skip. Otherwise the
' message goes to pOutReason and DoErrorsNoReturn, and control resumes at ExitPoint. The return
' value stays Nothing if the error came before the result was assigned.
ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Account Query Subt Err=" & Ern & " " & Erd
        If MyTesting Then
            If Ern = qbErrNotInVer Then
                Resume Next
            End If
            L = 0
            Stop
            If L = 0 Then
                Resume
            End If
            If L = 1 Then Exit Function
            If L = 2 Then Resume Next
        End If
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Resume ExitPoint
    End Function

    ''' <summary>
    ''' Unlike the US version, this one looks up the tax code through a live query instead of the
    ''' cached arrays. It returns a detail holding one tax line.
    ''' </summary>
    Public Shared Function QBAPITaxLineAddNonUS(ByVal pTaxCode As String, ByVal pTaxCodeID As String, Optional ByVal pTaxIncludedStr As String = "", Optional ByVal pAmtStr As String = "", Optional ByRef pOutReason As String = "") As Intuit.Ipp.Data.TxnTaxDetail
        QBAPITaxLineAddNonUS = Nothing
        Dim lTaxCodeId As String = pTaxCodeID
        Dim lTheDataService As Intuit.Ipp.DataService.DataService = Nothing
        Dim lContext As Intuit.Ipp.Core.ServiceContext = Nothing
        Dim lErrorMessage As String = ""
        Dim lErrorSource As String = ""
        Dim lErrorHelpLink As String = ""
        Dim lErrorStackTrace As String = ""
        Dim lErrorTargetSite As String = ""

        Dim lServiceG As Intuit.Ipp.QueryFilter.QueryService(Of Intuit.Ipp.Data.TaxCode)
        Dim lLine As Intuit.Ipp.Data.Line
        Dim lTxnTaxDetail As Intuit.Ipp.Data.TxnTaxDetail

        On Error GoTo ErrorHandler
        ' VB converts the string to Boolean for this comparison, so "True" in any case, or nonzero
        ' numeric text, takes this branch. The function then returns Nothing and leaves
        ' tax-included handling to the company settings.
        If QBCountry <> "" AndAlso pTaxIncludedStr <> "" AndAlso pTaxIncludedStr = True Then
            'Done in Global Tax Settings
            pOutReason = "Tax Included handled with Global Tax Settings"
            GoTo ExitPoint
        End If
        lContext = theContext
        lTheDataService = TheDataService
        lServiceG = New Intuit.Ipp.QueryFilter.QueryService(Of Intuit.Ipp.Data.TaxCode)(lContext)

        Dim lTaxQuery As String = ""
        Dim lTaxCodeRef As Intuit.Ipp.Data.TaxCode = Nothing
        lTxnTaxDetail = New Intuit.Ipp.Data.TxnTaxDetail
        ' An id takes priority over a name. Single quotes are escaped for the query, and a found
        ' code replaces lTaxCodeId with the server's Id.
        If Not String.IsNullOrEmpty(pTaxCode) OrElse Not String.IsNullOrEmpty(lTaxCodeId) Then
            If String.IsNullOrEmpty(lTaxCodeId) Then
                lTaxQuery = "Select * From TaxCode Where Name='" & Replace(pTaxCode, "'", "\'") & "' MaxResults 1"
                lTaxCodeRef = lServiceG.ExecuteIdsQuery(lTaxQuery, Intuit.Ipp.QueryFilter.QueryOperationType.query).FirstOrDefault()
            Else
                lTaxQuery = "Select * From TaxCode Where Id ='" & Replace(lTaxCodeId, "'", "\'") & "' MaxResults 1"
                lTaxCodeRef = lServiceG.ExecuteIdsQuery(lTaxQuery, Intuit.Ipp.QueryFilter.QueryOperationType.query).FirstOrDefault()
            End If
            If lTaxCodeRef IsNot Nothing Then
                lTaxCodeId = lTaxCodeRef.Id
            Else
                ' When an id was given but not found, execution continues. The null lTaxCodeRef is
                ' then caught below, so both cases still return Nothing. With neither a name nor
                ' an id, the same check reports not found.
                If lTaxCodeId = "" Then
                    pOutReason = "Tax code not found " & pTaxCode
                    GoTo ExitPoint
                End If
            End If
        End If
        lLine = New Intuit.Ipp.Data.Line
        If lTaxCodeRef Is Nothing Then
            pOutReason = "Tax Code not found " & pTaxCode
        ElseIf Not String.IsNullOrEmpty(lTaxCodeId) Then
            Dim lTaxLineDetail = New Intuit.Ipp.Data.TaxLineDetail

            ' Only the first TaxRateDetail of the sales list is used. For a code with no sales
            ' rate list, the returned detail holds one empty Line and no TxnTaxCodeRef.
            If lTaxCodeRef.SalesTaxRateList IsNot Nothing Then
                lTxnTaxDetail.TxnTaxCodeRef = New Intuit.Ipp.Data.ReferenceType With {.Value = lTaxCodeId}
                lLine.DetailType = Intuit.Ipp.Data.LineDetailTypeEnum.TaxLineDetail
                lLine.DetailTypeSpecified = True
                lTaxLineDetail.TaxRateRef = New Intuit.Ipp.Data.ReferenceType

                lTaxLineDetail.TaxRateRef = lTaxCodeRef.SalesTaxRateList.TaxRateDetail(0).TaxRateRef
                If pAmtStr <> "" Then
                    ' A percent sign selects percentage mode, so "8.5%" gives TaxPercent 8.5.
                    ' Otherwise the text is a total, so "12.40" gives TotalTax 12.40. Either value
                    ' is parsed directly into the property through VB ByRef property passing.
                    If pAmtStr.Contains("%") Then
                        If Decimal.TryParse(Replace(pAmtStr, "%", ""), lTaxLineDetail.TaxPercent) Then

                        Else
                            pOutReason = "Invalid Tax Amount % " & pAmtStr
                            GoTo ExitPoint
                        End If
                        lTaxLineDetail.TaxPercentSpecified = True

                    Else
                        If Decimal.TryParse(pAmtStr, lTxnTaxDetail.TotalTax) Then
                        Else
                            pOutReason = "Invalid Tax Amount " & pAmtStr
                            GoTo ExitPoint
                        End If
                        lTxnTaxDetail.TotalTaxSpecified = True
                    End If
                End If
                lLine.AnyIntuitObject = lTaxLineDetail
                lLine.DetailType = Intuit.Ipp.Data.LineDetailTypeEnum.TaxLineDetail
                lLine.DetailTypeSpecified = True
            End If
            lTxnTaxDetail.TaxLine = {lLine}
            QBAPITaxLineAddNonUS = lTxnTaxDetail
        Else
            L = L
            pOutReason = "Tax code (id) not found " & pTaxCode
        End If
ExitPoint:
        fnDebug("AB API Tax Line Add Non US Exit " & pOutReason & " Code=" & pTaxCode & " Id=" & pTaxCodeID & " Amt=" & pAmtStr & " Incl=" & pTaxIncludedStr, 5, False, True, True, False, False)
        Exit Function

ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "AB API Tax Line Add Non US Err=" & Ern & " " & Erd
        If MyTesting Then

            If Ern = qbErrNotInVer Then

                Resume Next
            End If
            L = 0
            Stop
            If L = 0 Then
                Resume
            End If
            If L = 1 Then Exit Function
            If L = 2 Then Resume Next
        End If
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Resume ExitPoint
    End Function

    ''' <summary>
    ''' Fills a PhysicalAddress from fixed slots: 0-4 become Line1-Line5, 11 Note, 13 City, 14
    ''' subdivision code, 15 postal code and 16 Country. pAddrAR must therefore have at least 17
    ''' elements. Empty lines are left unset and are not shifted up, so an empty slot 1 with a
    ''' filled slot 2 leaves Line2 unset and sets Line3.
    ''' </summary>
    Public Shared Function DoCommonAddr(pAddrAR As String()) As PhysicalAddress
        Dim lSubC As Integer = 0
        Dim lC As Integer = 0
        Dim lLine As String

        Dim lAddrAR(14) As String

        Dim lRet As New PhysicalAddress
        lLine = Nothing

        ' Empty entries stay Nothing in lAddrAR. Nothing <> "" is False in VB, so they are treated
        ' as empty below.
        For lSubC = 0 To 5
            If Not String.IsNullOrEmpty(pAddrAR(lSubC)) Then
                lAddrAR(lSubC) = pAddrAR(lSubC)
            End If
        Next
        lSubC = 0
        lLine = lAddrAR(lSubC)
        lSubC += 1

        If lLine <> "" Then
            lRet.Line1 = lLine
        End If

        lLine = lAddrAR(lSubC)
        lSubC += 1

        If lLine <> "" Then
            lRet.Line2 = lLine
        End If

        lLine = lAddrAR(lSubC)
        lSubC += 1

        If lLine <> "" Then
            lRet.Line3 = lLine
        End If

        lLine = lAddrAR(lSubC)
        lSubC += 1

        If lLine <> "" Then
            lRet.Line4 = lLine
        End If

        lLine = lAddrAR(lSubC)
        lSubC += 1

        If lLine <> "" Then
            lRet.Line5 = lLine
        End If

        ' These fields are copied without an emptiness check, so empty or Nothing values are
        ' assigned as they are.
        lRet.City = pAddrAR(13)
        lRet.Country = pAddrAR(16)
        lRet.CountrySubDivisionCode = pAddrAR(14)
        lRet.PostalCode = pAddrAR(15)
        lRet.Note = pAddrAR(11)

        Return lRet
    End Function

    ''' <summary>
    ''' Fills header fields on the caller's JournalEntry and returns True only when every requested
    ''' lookup and parse succeeds. Fields set before a failure stay on pJournalEntry, because the
    ''' object is changed in place.
    ''' </summary>
    Public Shared Function QBAPIJournalEntryAddSub( _
        ByRef pJournalEntry As Intuit.Ipp.Data.JournalEntry, _
        Optional ByVal pTxnDate As String = Nothing, _
        Optional ByVal pDocNum As String = Nothing, _
        Optional ByVal pName As String = Nothing, _
        Optional ByVal pNameId As String = Nothing, _
        Optional ByVal pNameTypeStr As String = Nothing, _
        Optional ByVal pPrivateNote As String = Nothing, _
        Optional ByVal pClass As String = Nothing, _
        Optional ByVal pClassId As String = Nothing, _
        Optional ByVal pDepartment As String = Nothing, _
        Optional ByVal pDepartmentId As String = Nothing, _
        Optional ByVal pDoLineTest As Boolean = False, _
        Optional ByRef pOutReason As String = "" _
        ) As Boolean
        Dim lRet As Boolean = False
        Dim lTheDataService As Intuit.Ipp.DataService.DataService = Nothing
        Dim lContext As Intuit.Ipp.Core.ServiceContext = Nothing

        Dim lRealmId As String = ""
        Dim lAccessToken As String = ""
        Dim lAccessTokenSecret As String = ""
        Dim lConsumerKey As String = ""
        Dim lConsumerSecret As String = ""
        Dim lSubC As Integer = 0

        Dim lTDate As Date
        Dim lOutReason As String = ""
        Dim lEntityTypeRef As Intuit.Ipp.Data.EntityTypeRef
        Dim lReferenceType As New Intuit.Ipp.Data.ReferenceType

        Dim lNameId As String

        pOutReason = ""

        lNameId = pNameId
        ' When there is no shared context, QBAPIHouseKeeper is called to set one up. The locals
        ' are then taken from the shared theContext and TheDataService.
        If theContext Is Nothing Then
            If Not QBAPIHouseKeeper(lRealmId, lAccessToken, lAccessTokenSecret, lConsumerKey, lConsumerSecret, lContext, lTheDataService, False, Nothing, pOutReason) Then
                Return False
            End If

        End If
        lContext = theContext
        lTheDataService = TheDataService

        Dim lServiceG As New Intuit.Ipp.QueryFilter.QueryService(Of Intuit.Ipp.Data.TaxCode)(lContext)
        Dim lTaxCodeRef As Intuit.Ipp.Data.TaxCode = Nothing

        lOutReason = Nothing

        lEntityTypeRef = New Intuit.Ipp.Data.EntityTypeRef
        lReferenceType.name = pName
        lReferenceType.type = pNameTypeStr
        ' An id passed in wins. Otherwise the first match from the query for the named type is
        ' used, so "Customer" with name "Acme" and no id takes the first customer's Id. Any type
        ' other than Customer, Vendor or Employee fails, even when an id is given.
        If Not String.IsNullOrEmpty(pName) OrElse Not String.IsNullOrEmpty(pNameId) Then
            If pNameTypeStr = "Customer" Then
                If String.IsNullOrEmpty(lNameId) Then

                    Dim lCustomers As List(Of Intuit.Ipp.Data.Customer)
                    Dim lOutCustomerRef As Intuit.Ipp.Data.Customer = Nothing
                    Dim lOutDisplayName As String = ""
                    Dim lOutPhone As String = ""
                    Dim lOutEmail As String = ""

                    lCustomers = QBAPICustomerQuerySub(pName, Nothing, lOutCustomerRef, lOutDisplayName, lOutPhone, lOutEmail)
                    If lCustomers IsNot Nothing AndAlso lCustomers.Count > 0 Then
                        lNameId = lCustomers(0).Id
                    End If
                End If
            ElseIf pNameTypeStr = "Vendor" Then
                If String.IsNullOrEmpty(lNameId) Then
                    Dim lVendors As List(Of Intuit.Ipp.Data.Vendor)
                    Dim luotDisplayName As String = ""
                    Dim luotPhone As String = ""
                    Dim luotMobile As String = ""
                    Dim luotEMail As String = ""
                    Dim lErrString As String = ""

                    lVendors = QBAPIVendorQuerySub(pName, Nothing, luotDisplayName, luotPhone, luotMobile, luotEMail, lErrString)
                    If lVendors IsNot Nothing AndAlso lVendors.Count > 0 Then
                        lNameId = lVendors(0).Id

                    End If
                End If

            ElseIf pNameTypeStr = "Employee" Then
                If String.IsNullOrEmpty(lNameId) Then

                    Dim lEmployees As List(Of Intuit.Ipp.Data.Employee)
                    Dim lErrString As String = ""

                    lEmployees = QBAPIEmployeeQuerySub(pName, Nothing, lErrString)
                    If lEmployees IsNot Nothing AndAlso lEmployees.Count > 0 Then
                        lNameId = lEmployees(0).Id
                    End If
                End If
            Else
                pOutReason = "Unknown NameType=" & pNameTypeStr
                Return lRet
            End If
            ' Reached when a name was given but no entity of that type matched.
            If String.IsNullOrEmpty(lNameId) Then
                pOutReason = pNameTypeStr & " not found=" & pName
                Return lRet

            End If
            lReferenceType.Value = lNameId

        End If

        If Not String.IsNullOrEmpty(pDocNum) Then
            pJournalEntry.DocNumber = pDocNum
        End If

        ' Parsing uses the current culture. An unparsable date fails after DocNumber may already
        ' have been set.
        If aIsNotNil(pTxnDate) Then
            If Date.TryParse(pTxnDate, lTDate) Then
                pJournalEntry.TxnDate = lTDate
                pJournalEntry.TxnDateSpecified = True
            Else
                pOutReason = "Invalid date " & pTxnDate
                Return lRet
            End If
        End If

        If Not String.IsNullOrEmpty(pPrivateNote) Then
            pJournalEntry.PrivateNote = pPrivateNote
        End If
        ' Without an id, the department is found by index in the cached department arrays, and
        ' DepartmentIDAR supplies the matching Id. When only an id is passed, the lookup is
        ' skipped and the reference name may be empty.
        If Not String.IsNullOrEmpty(pDepartment) AndAlso String.IsNullOrEmpty(pDepartmentId) Then
            lSubC = GetDepartmentNdx(pDepartment, "", False, True, pOutReason)
            If lSubC < 0 Then
                pOutReason = "Department not found " & pDepartment
                Return lRet
            End If
            pDepartmentId = DepartmentIDAR(lSubC)
        End If
        If Not String.IsNullOrEmpty(pDepartmentId) Then
            pJournalEntry.DepartmentRef = New ReferenceType With {.name = pDepartment, .Value = pDepartmentId}
        End If
        ' WhereAt records the current step in shared state.
        WhereAt = "Do pJournalEntry addr"

        ' Success means only that the header fields were set. No QBO call for the entry is made
        ' here.
        lRet = True


        Return lRet
    End Function

End Class
