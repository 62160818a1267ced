' Builds an Estimate for the accounting API from loose string parameters and returns it through
' pOutEstimate; the estimate is not submitted within this function. QBAPIHouseKeeper first
' supplies the service context, which the Class, Department and Term name queries then use to turn
' names into Ids. Dates are parsed from text, the address arrays go through DoCommonAddr, and tax
' detail comes from QBAPITaxLineAdd. Any invalid date or failed lookup stops the build with False
' and a reason in pOutReason.
Imports System
Imports System.Web
Imports System.Web.HttpContext
Imports System.Xml.Serialization
Imports System.Data.OleDb
Imports System.Web.UI.WebControls
Imports System.Web.Configuration
Imports System.Web.UI
Imports System.Text.RegularExpressions

'IPP imports
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.LinqExtender
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Utility
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Exception

Partial Public Class QBAPIV3Cl

    ''' <summary>
    ''' Returns True only after every optional part has been checked and resolved. A False result
    ''' may leave pOutEstimate partly filled, and pOutReason says which step stopped it.
    ''' </summary>
    Public Shared Function QBAPIEstimateAddSub(ByRef pOutEstimate As Intuit.Ipp.Data.Estimate, _
                               ByVal pCustId As String, _
                                Optional ByVal pName As String = Nothing, _
                               Optional ByVal pTxnDate As String = Nothing, _
                               Optional ByVal pDocNum As String = Nothing, _
                               Optional ByVal pDoLineTest As Boolean = False, _
                               Optional ByVal pPrivateNote As String = Nothing, _
                               Optional ByVal pCustomerMemo As String = Nothing, _
                               Optional ByVal pBillAddrAR() As String = Nothing, _
                               Optional ByVal pShipAddrAR() As String = Nothing, _
                               Optional ByVal pClass As String = Nothing, _
                               Optional ByVal pDueDate As String = Nothing, _
                               Optional ByVal pShipMethod As String = Nothing, _
                               Optional ByVal pShipDate As String = Nothing, _
                               Optional ByVal pPrintStatus As String = Nothing, _
                               Optional ByVal pEmailStatus As String = Nothing, _
                               Optional ByVal pAccntRec As String = Nothing, _
                               Optional ByVal pAutoDoc As Boolean = False, _
                               Optional ByVal pEmailAddr As String = Nothing, _
                               Optional ByVal pUseEmailByDefault As Boolean = True, _
                               Optional ByVal pDepartment As String = Nothing, _
                               Optional ByVal pDepartmentID As String = Nothing, _
                               Optional ByVal pTerms As String = Nothing, _
                               Optional ByVal pTermsID As String = Nothing, _
                               Optional ByVal pTaxCode As String = Nothing, _
                               Optional ByVal pTaxCodeID As String = Nothing, _
                               Optional ByVal pTaxAmt As Decimal = 0, _
                               Optional ByVal pDoTax As Boolean = True, _
                               Optional ByVal pDiscountCode As String = Nothing, _
                               Optional ByVal pDiscountCodeID As String = Nothing, _
                               Optional ByVal pDiscountAmt As String = Nothing, _
                               Optional ByVal pApplyTaxAfterDiscount As Boolean = False, _
                               Optional ByRef pOutReason As String = "" _
                               ) As Boolean


        Dim lRet As Integer = 0

        Dim lDocReq As String
        Dim lName As String
        Dim lTxnDate As String
        Dim lCustId As String
        Dim lDocNum As String
        Dim lErrMsg As String
        Dim lDoLineTest As Boolean
        Dim lReq As String = ""
        Dim lTxnTaxDetailStr As String
        Dim lPrivateNote As String
        Dim lCustomerMemo As String
        Dim lBillAddrAR() As String
        Dim lShipAddrAR() As String
        Dim lTempCustomerMemo As CustomerMemo
        Dim lClass As String
        Dim lDueDate As String
        Dim lShipMethod As String
        Dim lShipDate As String
        Dim lPrintStatus As String
        Dim lEmailStatus As String
        Dim lAccntRec As String
        Dim lAutoDoc As Boolean
        Dim lEmailAddr As String
        Dim lUseEmailByDefault As Boolean
        Dim lDepartment As String
        Dim lDepartmentID As String
        Dim lTerms As String
        Dim lTermsID As String
        Dim lTaxCode As String
        Dim lTaxCodeID As String
        Dim lTaxAmt As Decimal
        Dim lDoTax As Boolean
        Dim lDiscountCode As String
        Dim lDiscountCodeID As String
        Dim lDiscountAmt As String
        Dim lApplyTaxAfterDiscount As Boolean
        Dim lRet2017 As Boolean
        Dim lRealm As String
        Dim lAccessToken As String
        Dim lAccessTokenSecret As String
        Dim lConsumerKey As String
        Dim lConsumerSecret As String
        Dim lServiceContext As ServiceContext
        Dim lDataService As Intuit.Ipp.DataService.DataService

        lRet2017 = False
        lDataService = Nothing
        lServiceContext = Nothing
        lRealm = ""
        lAccessToken = ""
        lAccessTokenSecret = ""
        lConsumerKey = ""
        lConsumerSecret = ""

        ' Fills the realm, tokens, service context and data service. If this fails, the build
        ' stops before any estimate is created.
        If QBAPIHouseKeeper(lRealm, lAccessToken, lAccessTokenSecret, lConsumerKey, _
            lConsumerSecret, lServiceContext, lDataService, _
            False, Nothing, pOutReason) = False Then Return False
        Dim lQueryServiceTaxCode As QueryService(Of TaxCode)
        Dim lTaxCode1 As Intuit.Ipp.Data.TaxCode
        lQueryServiceTaxCode = New QueryService(Of TaxCode)(lServiceContext)
        lTaxCode1 = Nothing
        lDepartmentID = Nothing

        Dim lRT As ReferenceType
        lRT = New ReferenceType()

        pOutEstimate = New Estimate

        'Customer to bill
        pOutEstimate.CustomerRef = New ReferenceType()
        pOutEstimate.CustomerRef.name = "Jake Testor"
        pOutEstimate.CustomerRef.Value = pCustId

        If pDocNum IsNot Nothing Then pOutEstimate.DocNumber = pDocNum


        Dim lResDate As DateTime
        '
        '   error in date format
        '	-11059	Does not match format	Document Date	The Document Date format does not match the expected format
        If aIsNotNil(pTxnDate) Then
            If DateTime.TryParse(pTxnDate, lResDate) = False Then
                pOutReason = "Invalid TxnDate " & pTxnDate
                pOutReason = "Invalid date " & pTxnDate
                Return lRet2017
            Else
                pOutEstimate.TxnDate = lResDate
                pOutEstimate.TxnDateSpecified = True
            End If
        End If

        ' A Nothing due date compares equal to "" in VB, so it is skipped like a blank one. A bad
        ' due date is also appended to CommonStubNew.lblMsg_Text.
        If pDueDate <> "" Then
            If DateTime.TryParse(pDueDate, lResDate) = False Then
                pOutReason = "Invalid Due date " & pDueDate
                CommonStubNew.lblMsg_Text += pOutReason
                GoTo EarlyExit
            Else
                pOutEstimate.DueDate = lResDate
                pOutEstimate.DueDateSpecified = True
            End If
        End If

        'BillEmail
        pOutEstimate.BillEmail = New EmailAddress

        ' With no address given, the customer's stored email is used by default. BillEmail is
        ' always created, but its Address is set only when an address was found.
        If pEmailAddr = "" Then
            If pUseEmailByDefault = True Then
                pEmailAddr = GetEmailFromCustomerId(pCustId, pOutReason)
            End If
        End If
        If pEmailAddr <> "" Then
            pOutEstimate.BillEmail.Address = pEmailAddr
        End If
        Dim lTxnTaxDetail As Intuit.Ipp.Data.TxnTaxDetail
        lTxnTaxDetail = New TxnTaxDetail
        ' Tax detail is requested whenever pDoTax is set, which is the default, or a tax amount is
        ' given. It is attached only when QBAPITaxLineAdd returns an object.
        If pTaxAmt <> 0 Or pDoTax Then

            lTxnTaxDetail = QBAPITaxLineAdd(pTaxCode, pTaxCodeID, "", "", False)
            If lTxnTaxDetail IsNot Nothing Then
                pOutEstimate.TxnTaxDetail = lTxnTaxDetail
            End If
        End If


        If String.IsNullOrEmpty(pPrivateNote) = False Then
            pOutEstimate.PrivateNote = pPrivateNote
        End If

        If String.IsNullOrEmpty(pCustomerMemo) = False Then
            If pOutEstimate.CustomerMemo Is Nothing Then pOutEstimate.CustomerMemo = New MemoRef
            pOutEstimate.CustomerMemo.Value = pCustomerMemo
        End If

        If String.IsNullOrEmpty(pClass) = False Then
            pOutEstimate.ClassRef = New ReferenceType
            pOutEstimate.ClassRef.name = pClass
            ' Backslashes are escaped before apostrophes, so a name like A\B's becomes A\\B\'s. In
            ' the other order, the backslash added for the apostrophe would be doubled as well.
            lReq = "SELECT * FROM Class" & _
                    " WHERE Name = '" & pClass.Replace("\", "\\").Replace("'", "\'") & "'" & _
                   " MaxResults 1"
            Dim lQueryServiceClass As QueryService(Of Intuit.Ipp.Data.[Class])
            lQueryServiceClass = New QueryService(Of Intuit.Ipp.Data.[Class])(lServiceContext)
            Try
                ' When no class matches, FirstOrDefault gives Nothing and reading its Id throws.
                ' The Catch turns that into a failed build.
                pOutEstimate.ClassRef.Value = lQueryServiceClass.ExecuteIdsQuery(lReq).FirstOrDefault.Id
            Catch ex As Exception
                pOutReason = " Class query failed " & ex.Message
                GoTo EarlyExit
            End Try
        End If

        If String.IsNullOrEmpty(pShipMethod) = False Then
            pOutEstimate.ShipMethodRef = New ReferenceType
            pOutEstimate.ShipMethodRef.name = pShipMethod
            ' The ship method text is used as both the name and the value of the reference,
            ' without any lookup.
            pOutEstimate.ShipMethodRef.Value = pShipMethod
        End If

        If aIsNotNil(pShipDate) Then
            If DateTime.TryParse(pShipDate, lResDate) = False Then
                pOutReason = "Invalid Ship Date " & pShipDate
                pOutReason = "Invalid ShipDate " & pShipDate
                GoTo EarlyExit
            Else
                pOutEstimate.ShipDate = lResDate
                pOutEstimate.ShipDateSpecified = True
            End If
        End If

        ' BillAddr (optional; <effective address > )

        ' ShipAddr (optional;  < PhysicalAddress >)

        CommonStubNew.WhereAt = "Do pOutEstimate Bill addr"
        If pBillAddrAR IsNot Nothing Then
            pOutEstimate.BillAddr = DoCommonAddr(pBillAddrAR)
        End If

        CommonStubNew.WhereAt = "Do pOutEstimate Ship addr"
        If pShipAddrAR IsNot Nothing Then
            pOutEstimate.ShipAddr = DoCommonAddr(pShipAddrAR)
        End If

        Dim lDepartment1ID As String
        lDepartment1ID = Nothing
        ' A supplied department Id is used as it is; otherwise the department is looked up by
        ' name, with the same escaping and the same throw-on-no-match handling as Class. Only the
        ' reference Value is set.
        If String.IsNullOrEmpty(pDepartment) = False Or String.IsNullOrEmpty(pDepartmentID) = False Then
            lDepartment1ID = pDepartmentID

            If String.IsNullOrEmpty(lDepartment1ID) = True Then
                Dim lDepartment1 As Intuit.Ipp.Data.Department
                lReq = "SELECT * FROM Department" & _
                        " WHERE Name = '" & pDepartment.Replace("\", "\\").Replace("'", "\'") & "'" & _
                       " MaxResults 1"

                Dim lQueryServiceDepartment As QueryService(Of Department)
                lQueryServiceDepartment = New QueryService(Of Department)(lServiceContext)
                Try
                    lDepartment1 = lQueryServiceDepartment.ExecuteIdsQuery(lReq).FirstOrDefault
                    lDepartment1ID = lDepartment1.Id
                Catch ex As Exception
                    pOutReason = " Dept/loc query failed " & ex.Message
                    GoTo EarlyExit
                End Try
            End If
            If String.IsNullOrEmpty(lDepartment1ID) = False Then
                pOutEstimate.DepartmentRef = New ReferenceType
                pOutEstimate.DepartmentRef.Value = lDepartment1ID
            End If
        End If


        Dim lTerms1 As Intuit.Ipp.Data.Term

        Dim lTerms1ID As String
        lTerms1ID = Nothing
        ' Terms follow the same order: the Id if given, or else a name query whose empty result
        ' throws into the Catch. The resolved Id becomes SalesTermRef.
        If String.IsNullOrEmpty(pTerms) = False Or String.IsNullOrEmpty(pTermsID) = False Then
            lTerms1ID = pTermsID

            If String.IsNullOrEmpty(lTerms1ID) = True Then
                lReq = "SELECT * FROM Term" & _
                        " WHERE Name = '" & pTerms.Replace("\", "\\").Replace("'", "\'") & "'" & _
                       " MaxResults 1"

                Dim lQueryServiceTerm As QueryService(Of Term)
                lQueryServiceTerm = New QueryService(Of Term)(lServiceContext)
                Try
                    lTerms1 = lQueryServiceTerm.ExecuteIdsQuery(lReq).FirstOrDefault
                    lTerms1ID = lTerms1.Id
                Catch ex As Exception
                    pOutReason = " pOutEstimate Terms query failed " & ex.Message
                    GoTo EarlyExit
                End Try
            End If

            If String.IsNullOrEmpty(lTerms1ID) = False Then
                pOutEstimate.SalesTermRef = New ReferenceType
                pOutEstimate.SalesTermRef.Value = lTerms1ID
            End If
        End If

        Return True
EarlyExit:
        ' lRet2017 is never set to True, so every jump to EarlyExit returns False.
        Return lRet2017

    End Function

End Class
