' Builds a QuickBooks Online PurchaseOrder from loose string arguments and, only when pDoLineTest
' is True, adds one fixed test line and posts it through the shared DataService. The vendor,
' department and term are each resolved to an Id: a supplied Id is used as is, otherwise the name
' is looked up and the first match is taken. The shared theContext and TheDataService are used
' throughout, and QBAPIHouseKeeper is called first only while theContext is Nothing. The Boolean
' result starts False and every early exit explains itself in pOutReason. With pDoLineTest False
' the function returns True and leaves an unsaved object in pOutPurchaseOrder for the caller to
' finish.
Option Strict Off

Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.LinqExtender
Imports System.Web

Imports DevDefined.OAuth.Framework
Imports DevDefined.OAuth.Utility
Imports DevDefined.OAuth.Consumer
Imports DevDefined.OAuth.Storage

Imports System.Web.Configuration

Partial Public Class QBAPIV3Cl

    Public Shared Function QBAPIPurchaseOrderAddSub(ByRef pOutPurchaseOrder As Intuit.Ipp.Data.PurchaseOrder,
                   Optional ByVal pVendorId As String = Nothing,
                   Optional ByVal pVendor As String = Nothing,
                   Optional ByVal pTxnDate As String = Nothing,
                   Optional ByVal pDocNum As String = Nothing,
                   Optional ByVal pDoLineTest As Boolean = Nothing,
                   Optional ByVal pPrivateNote As String = Nothing,
                   Optional ByVal pVendorMemo As String = Nothing,
                   Optional ByVal pBillAddrAR As String() = Nothing,
                   Optional ByVal pShipAddrAR As String() = Nothing,
                   Optional ByVal pClass As String = Nothing,
                   Optional ByVal pDueDate As String = Nothing,
                   Optional ByVal pShipMethod As String = Nothing,
                   Optional ByVal pShipDate As String = Nothing,
                   Optional ByVal pPrintStatus As String = Nothing,
                   Optional ByVal pEmailStatus As String = Nothing,
                   Optional ByVal pAccntRec As String = Nothing,
                   Optional ByVal pAutoDoc As Boolean = Nothing,
                   Optional ByVal pEmailAddr As String = Nothing,
                   Optional ByVal pUseEmailByDefault As Boolean = True,
                   Optional ByVal pDepartment As String = Nothing,
                   Optional ByVal pDepartmentID As String = Nothing,
                   Optional ByVal pTerms As String = Nothing,
                   Optional ByVal pTermsID As String = Nothing,
                   Optional ByVal pTaxCode As String = Nothing,
                   Optional ByVal pTaxCodeID As String = Nothing,
                   Optional ByVal pTaxAmt As Decimal = Nothing,
                   Optional ByVal pDoTax As Boolean = True,
                   Optional ByVal pDiscountCode As String = Nothing,
                   Optional ByVal pDiscountCodeID As String = Nothing,
                   Optional ByVal pDiscountAmt As String = Nothing,
                   Optional ByVal pCust As String = Nothing,
                   Optional ByVal pCustId As String = Nothing,
                   Optional ByVal pApplyTaxAfterDiscount As Boolean = Nothing,
                   Optional ByVal pPOStatus As Intuit.Ipp.Data.PurchaseOrderStatusEnum = Nothing,
                   Optional ByRef pOutReason As String = "") As Boolean

        Dim lContext As Intuit.Ipp.Core.ServiceContext
        Dim lDataService As Intuit.Ipp.DataService.DataService
        Dim i As Integer = 0
        QBAPIPurchaseOrderAddSub = False

        Dim lItem As Intuit.Ipp.Data.Item

        Dim lLine As Intuit.Ipp.Data.Line
        Dim lLine_List As List(Of Intuit.Ipp.Data.Line)
        Dim lLineCount As Integer
        Dim lPurchaseOrderItemLineDetail As Intuit.Ipp.Data.PurchaseOrderItemLineDetail


        Dim sDepartmentID As String
        Dim sTermsID As String
        Dim sTaxCodeID As String

        Dim lTaxCode As Intuit.Ipp.Data.TaxCode
        Dim lTaxCodeRefType As Intuit.Ipp.Data.TxnTaxDetail

        Dim sQuery As String = ""

        lDataService = Nothing
        lContext = Nothing

        ' A caller-supplied vendor Id takes precedence; the name lookup below runs only when this
        ' is empty.
        Dim VendorRefId As String = pVendorId

        Dim sCompanyID As String = ""
        Dim sAPIAccessT As String = ""
        Dim sAPIAccessTS As String = ""
        Dim lConsumerKey As String = ""
        Dim lConsumerSecret As String = ""

        ' The locals passed to the housekeeper are overwritten straight afterwards by the shared
        ' fields, so every later call runs on the shared context and data service whether or not
        ' the housekeeper ran.
        If theContext Is Nothing Then
            If QBAPIHouseKeeper(sCompanyID, sAPIAccessT, sAPIAccessTS, lConsumerKey, lConsumerSecret, lContext, lDataService, False, Nothing,
                pOutReason) = False Then
                Return False
            End If
        End If
        lContext = QBAPIV3Cl.theContext
        lDataService = QBAPIV3Cl.TheDataService

        Dim lTaxCodeQueryService As New Intuit.Ipp.QueryFilter.QueryService(Of Intuit.Ipp.Data.TaxCode)(lContext)
        lTaxCode = Nothing
        sTaxCodeID = Nothing

        Try

            ' At least one of vendor name or vendor Id is required; the early Return yields the
            ' function value, which is still False.
            If String.IsNullOrEmpty(pVendor) AndAlso String.IsNullOrEmpty(pVendorId) Then
                pOutReason = " PO Vendor is missing"
                Return QBAPIPurchaseOrderAddSub
            End If
            Dim lVendor As Intuit.Ipp.Data.Vendor
            lVendor = Nothing
            If String.IsNullOrEmpty(VendorRefId) Then
                Dim lVendor_List As List(Of Intuit.Ipp.Data.Vendor)
                Dim sAccountNum As String = ""
                ' Only the vendor name is used as a filter; when several vendors match, the first
                ' entry of the list supplies VendorRefId.
                lVendor_List = QBAPIVendorQuerySub(pVendor, Nothing, "", "", "", "", sAccountNum)
                If lVendor_List Is Nothing OrElse lVendor_List.Count < 1 Then
                    pOutReason = " Vendor not found in QuickBooks " & pVendor
                    Return QBAPIPurchaseOrderAddSub
                End If
                lVendor = lVendor_List(0)
                VendorRefId = lVendor.Id
                i = 3
            End If

        Catch ex As Exception

            ' Any exception from the vendor lookup, including one raised inside
            ' QBAPIVendorQuerySub, ends the call with False.
            pOutReason = " Vendor Query results failed " & ex.Message
            Return QBAPIPurchaseOrderAddSub
        End Try

        ' The caller's ByRef object is replaced only after the vendor is known, so a vendor
        ' failure leaves the caller's original reference untouched.
        pOutPurchaseOrder = New Intuit.Ipp.Data.PurchaseOrder
        pOutPurchaseOrder.VendorRef = New Intuit.Ipp.Data.ReferenceType With {.Value = VendorRefId}


        If Not String.IsNullOrEmpty(pDocNum) Then
            pOutPurchaseOrder.DocNumber = pDocNum
        End If

        Dim lDate As DateTime
        ' An unparsable TxnDate returns False, but pOutPurchaseOrder already holds the partly
        ' built order at that point.
        If aIsNotNil(pTxnDate) Then
            If DateTime.TryParse(pTxnDate, lDate) Then
                pOutPurchaseOrder.TxnDate = lDate
                pOutPurchaseOrder.TxnDateSpecified = True
            Else
                pOutReason = "Invalid TxnDate " & pTxnDate
                Return QBAPIPurchaseOrderAddSub
            End If
        End If

        ' In VB a Nothing string compares equal to "", so an omitted due date skips this block
        ' just as an empty one does.
        If (pDueDate <> "") Then
            Dim lDueDate As DateTime
            If DateTime.TryParse(pDueDate, lDueDate) Then
                pOutPurchaseOrder.DueDate = lDueDate
                pOutPurchaseOrder.DueDateSpecified = True
            Else
                ' The message is also appended to the shared label text, and the jump to NextStepA
                ' skips every remaining step and returns the function value, which is still False.
                pOutReason = "Invalid Due date " & pDueDate
                CommonStubNew.lblMsg_Text &= pOutReason
                GoTo NextStepA
            End If
        End If

        lTaxCodeRefType = New Intuit.Ipp.Data.TxnTaxDetail

        If pTaxAmt = 0 Then

        End If

        If Not String.IsNullOrEmpty(pPrivateNote) Then
            pOutPurchaseOrder.PrivateNote = pPrivateNote
        End If
        If Not String.IsNullOrEmpty(pVendorMemo) Then
            pOutPurchaseOrder.Memo = pVendorMemo
        End If

        '  pOutPurchaseOrder.PaymentMethodRef.name of Ref type not found in PO-

        '  pOutPurchaseOrder.ApplyTaxAfterDiscount not found in PO but is in Invoice

        If Not String.IsNullOrEmpty(pShipMethod) Then
            ' The same text is sent as both the display name and the Value of the ship method
            ' reference.
            pOutPurchaseOrder.ShipMethodRef = New ReferenceType With {.name = pShipMethod, .Value = pShipMethod}
        End If

        CommonStubNew.WhereAt = "Do pOutPurchaseOrder Bill addr"
        ' pOutPurchaseOrder.Balance not in PO but is in Invoice

        CommonStubNew.WhereAt = "Do pOutPurchaseOrder Ship addr"

        ' A non-empty array whose joined text is blank, such as {" ", ""}, is treated as no
        ' address.
        If pShipAddrAR IsNot Nothing AndAlso pShipAddrAR.Count > 0 AndAlso Trim(Join(pShipAddrAR, "")) <> "" Then
            pOutPurchaseOrder.ShipAddr = DoCommonAddr(pShipAddrAR)
        End If
        Dim lDepartmentQueryService As Intuit.Ipp.QueryFilter.QueryService(Of Intuit.Ipp.Data.Department)
        Dim lDept As Intuit.Ipp.Data.Department
        sDepartmentID = Nothing

        ' The department Id wins over the name; the name is quoted for the query string, with each
        ' single quote escaped as \'.
        If Not String.IsNullOrEmpty(pDepartment) OrElse Not String.IsNullOrEmpty(pDepartmentID) Then
            sDepartmentID = pDepartmentID
            If String.IsNullOrEmpty(sDepartmentID) Then
                ''''''''''''''''''''''''''''''''QUERY FOR ID
                sQuery = "SELECT * FROM Department WHERE Name = '" & pDepartment.Replace("'", "\'") & "' MaxResults 1"
                lDepartmentQueryService = New Intuit.Ipp.QueryFilter.QueryService(Of Intuit.Ipp.Data.Department)(lContext)
                Try
                    lDept = lDepartmentQueryService.ExecuteIdsQuery(sQuery).FirstOrDefault
                    ' When no department matches, FirstOrDefault gives Nothing and reading Id
                    ' throws, so the catch reports the query failure and returns False.
                    sDepartmentID = lDept.Id
                Catch ex As Exception
                    pOutReason = " Dept/loc query failed " & ex.Message
                    Return False
                End Try
            End If
            If Not String.IsNullOrEmpty(sDepartmentID) Then
                pOutPurchaseOrder.DepartmentRef = New Intuit.Ipp.Data.ReferenceType With {.Value = sDepartmentID}
            End If
        End If

        Dim lTermQueryService As Intuit.Ipp.QueryFilter.QueryService(Of Intuit.Ipp.Data.Term)
        Dim lTerm As Intuit.Ipp.Data.Term
        sTermsID = Nothing
        ' Terms resolve the same way as the department and end up in SalesTermRef.
        If Not String.IsNullOrEmpty(pTerms) OrElse Not String.IsNullOrEmpty(pTermsID) Then
            sTermsID = pTermsID
            If String.IsNullOrEmpty(sTermsID) Then
                ''''''''''''''''''''''''''''''''QUERY FOR ID
                sQuery = "SELECT * FROM Term WHERE Name = '" & pTerms.Replace("'", "\'") & "' MaxResults 1"
                lTermQueryService = New Intuit.Ipp.QueryFilter.QueryService(Of Intuit.Ipp.Data.Term)(lContext)
                Try
                    lTerm = lTermQueryService.ExecuteIdsQuery(sQuery).FirstOrDefault
                    sTermsID = lTerm.Id
                Catch ex As Exception
                    pOutReason = " pOutPurchaseOrder Terms query failed " & ex.Message
                    Return False
                End Try
            End If
            If Not String.IsNullOrEmpty(sTermsID) Then
                pOutPurchaseOrder.SalesTermRef = New Intuit.Ipp.Data.ReferenceType With {.Value = sTermsID}
            End If
        End If

        ' Always assigned, so an omitted pPOStatus sends the enum's default value.
        pOutPurchaseOrder.POStatus = pPOStatus

        ' No Add is made on this path; True means only that the object was built.
        If pDoLineTest = False Then
            Return True
        End If

        Dim lItemQueryService As Intuit.Ipp.QueryFilter.QueryService(Of Intuit.Ipp.Data.Item) = New Intuit.Ipp.QueryFilter.QueryService(Of Intuit.Ipp.Data.Item)(lContext)
        lItem = Nothing
        '''''''''''''''''''''''''''''''''''''''''''''
        ' TEST AN ITEM OUT
        '''''''''''''''''''''''''''''''''''''''''''''
        ' first find an item . . .
        sQuery = "Select * From Item StartPosition 1 MaxResults 1"
        sQuery = "Select * From Item Where Name='Test'  MaxResults 1"
        ' The test line needs an existing item named Test; without one the order is not posted.
        lItem = lItemQueryService.ExecuteIdsQuery(sQuery).FirstOrDefault()
        If lItem Is Nothing Then
            pOutReason = "Item not found Test"
            Return False
        End If

        i = 3
        lLine_List = New List(Of Intuit.Ipp.Data.Line)

        lLine = New Intuit.Ipp.Data.Line
        lPurchaseOrderItemLineDetail = New Intuit.Ipp.Data.PurchaseOrderItemLineDetail
        lLineCount = 0
        ' The fixed amount matches the quantity times the unit price: 4 × 25 = 100.
        lLine.Amount = 100
        lLine.AmountSpecified = True
        lLine.Description = "line 1"
        lLine.DetailType = LineDetailTypeEnum.PurchaseOrderItemLineDetail
        lLine.DetailTypeSpecified = True
        lPurchaseOrderItemLineDetail.Qty = 4
        lPurchaseOrderItemLineDetail.QtySpecified = True
        lPurchaseOrderItemLineDetail.ItemRef = New ReferenceType With {.name = lItem.Name, .Value = lItem.Id}
        ' AnyIntuitObject is a choice slot, and ItemElementName tells the serializer to emit the
        ' 25 as UnitPrice.
        lPurchaseOrderItemLineDetail.AnyIntuitObject = 25D
        lPurchaseOrderItemLineDetail.ItemElementName = ItemChoiceType.UnitPrice

        lPurchaseOrderItemLineDetail.TaxCodeRef = New ReferenceType With {.Value = "TAX"}
        lLine.AnyIntuitObject = lPurchaseOrderItemLineDetail
        lLine_List.Add(lLine)

        pOutPurchaseOrder.Line = lLine_List.ToArray

        Try
            ' lPO is checked only for Nothing; pOutPurchaseOrder keeps the object as it was sent,
            ' without the Id the service assigns.
            Dim lPO As Intuit.Ipp.Data.PurchaseOrder = lDataService.Add(Of Intuit.Ipp.Data.PurchaseOrder)(pOutPurchaseOrder)
            QBAPIPurchaseOrderAddSub = Not (lPO Is Nothing)
            If QBAPIPurchaseOrderAddSub Then
                pOutReason = "pOutPurchaseOrder created OK "
                Exit Try
            End If
            pOutReason = "pOutPurchaseOrder could not be created "
        Catch ex As Exception
            Dim sSuberror As String = ""
            ' When the service wraps an IdsException, its message and the Detail of its first
            ' inner exception are appended to the reason.
            Dim lCustomException As IdsException = TryCast(ex.InnerException, IdsException)
            If lCustomException IsNot Nothing Then
                If lCustomException.InnerExceptions IsNot Nothing AndAlso lCustomException.InnerExceptions.Count > 0 Then
                    sSuberror = vbCrLf & lCustomException.Message & vbCrLf & lCustomException.InnerExceptions(0).Detail
                End If
            End If
            pOutReason = Convert.ToString(" " & ex.Message) & sSuberror
            Return QBAPIPurchaseOrderAddSub
        End Try

' Reached after a successful Add through Exit Try, or from the due-date jump, and returns whatever
' the function value holds at that time.
NextStepA:
        Return QBAPIPurchaseOrderAddSub

    End Function

End Class
