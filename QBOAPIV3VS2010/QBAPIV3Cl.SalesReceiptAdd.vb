' Builds a QuickBooks SalesReceipt from caller parameters and, only when pDoLineTest is True, adds
' one sample line and submits it through the data service. QBAPIHouseKeeper first supplies the
' ServiceContext and DataService that every later query and the final Add depend on. Header fields
' are then copied or resolved: department, terms and payment method are looked up by name when no
' Id is given. Results come back through ByRef parameters: the built receipt in pOutSalesReceipt,
' a resolved payment method Id in pOutInPaymentMethodId, and failure text in pOutReason beside the
' Boolean result.
Option Strict Off

Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Security

Public Partial Class QBAPIV3Cl

    ''' <summary>
    ''' When pDoLineTest is False the function returns True without calling the service, leaving the
    ''' populated header in pOutSalesReceipt for the caller to finish. Validation or lookup failures
    ''' return False with text in pOutReason. pOutInPaymentMethodId is both input and output: a
    ''' supplied Id skips the payment method lookup.
    ''' </summary>
    Public Shared Function QBAPISalesReceiptAddSub(ByRef pOutSalesReceipt As SalesReceipt,
                            ByVal pCustId As String,
                            Optional ByVal pName As String = Nothing,
                            Optional ByVal pTxnDate As String = Nothing,
                            Optional ByVal pDocNum As String = Nothing,
                            Optional ByVal pDoLineTest As Boolean = False,
                            Optional ByVal pPrivateNote As String = Nothing,
                            Optional ByVal pCustomerMemo As String = Nothing,
                            Optional ByVal pBillAddrAR As String() = Nothing,
                            Optional ByVal pShipAddrAR As String() = Nothing,
                            Optional ByVal pClass As String = Nothing,
                            Optional ByVal pDueDate As String = Nothing,
                            Optional ByVal pShipMethod As String = Nothing,
                            Optional ByVal pShipDate As String = Nothing,
                            Optional ByVal pPrintStatus As String = Nothing,
                            Optional ByVal pEmailStatus As String = Nothing,
                            Optional ByVal pAccntRec As String = Nothing,
                            Optional ByVal pAutoDoc As Boolean = False,
                            Optional ByVal pEmailAddr As String = Nothing,
                            Optional ByVal pUseEmailByDefault As Boolean = True,
                            Optional ByVal pDepartment As String = Nothing,
                            Optional ByVal pDepartmentID As String = Nothing,
                            Optional ByVal pTerms As String = Nothing,
                            Optional ByVal pTermsID As String = Nothing,
                            Optional ByVal pTaxCode As String = Nothing,
                            Optional ByVal pTaxCodeID As String = Nothing,
                            Optional ByVal pTaxAmt As Decimal = 0,
                            Optional ByVal pDoTax As Boolean = True,
                            Optional ByVal pDiscountCode As String = Nothing,
                            Optional ByVal pDiscountCodeID As String = Nothing,
                            Optional ByVal pDiscountAmt As String = Nothing,
                            Optional ByVal pApplyTaxAfterDiscount As Boolean = False,
                            Optional ByVal pGlobalTaxCalculation As GlobalTaxCalculationEnum = GlobalTaxCalculationEnum.NotApplicable,
                            Optional ByVal pPaymentMethod As String = "",
                            Optional ByRef pOutInPaymentMethodId As String = "",
                            Optional ByVal pTrackingNum As String = "",
                            Optional ByRef pOutReason As String = "") As Boolean

        Dim qbErrNumber As Int32 = 0
		Dim lResultBool As Boolean = False
		'--------------------------
		Dim Item0 As Intuit.Ipp.Data.Item
		Dim ItemQueryService As QueryService(Of Intuit.Ipp.Data.Item)
		'--------------
		Dim mLine As Intuit.Ipp.Data.Line
		Dim mListOfLines As List(Of Intuit.Ipp.Data.Line)
		Dim i As Integer
		Dim mItemLineDetail As Intuit.Ipp.Data.SalesItemLineDetail

		Dim objTxnTaxDetail As Intuit.Ipp.Data.TxnTaxDetail
		'------------------------------------------
		Dim mQuery As String = ""
		'--- service
		Dim InvoiceService As Intuit.Ipp.DataService.DataService
		InvoiceService = Nothing
        Dim context As ServiceContext
        context = Nothing

		Dim paymentMethodsList As List(Of PaymentMethod)
        Dim myDate As Date

		Dim oRefType As Intuit.Ipp.Data.ReferenceType
		'-------------------------
		Dim Department0 As Intuit.Ipp.Data.Department
		Dim DepartmentQueryService As QueryService(Of Department)
		'-------------------------
        Dim Term0 As Intuit.Ipp.Data.Term
		Dim TermQueryService As QueryService(Of Term)
		'--------------------------
		Dim UpdatedSalesReceipt As Intuit.Ipp.Data.SalesReceipt

		' Empty credential strings are passed and context and InvoiceService are filled by
		' reference; every QueryService below is built on context, so this call must come first,
		' and a False result aborts with the housekeeper's reason.
		If Not QBAPIHouseKeeper("", "", "", "", "", context,
                                         InvoiceService, False, Nothing, pOutReason) Then
			Return False
		End If
		'---------------------------
		Dim TaxCodeService As Intuit.Ipp.QueryFilter.QueryService(Of Intuit.Ipp.Data.TaxCode) = New Intuit.Ipp.QueryFilter.QueryService(Of TaxCode)(context)
		Dim TaxCode0 As Intuit.Ipp.Data.TaxCode = Nothing
		Dim lTaxCodeName As String = Nothing

        oRefType = New Intuit.Ipp.Data.ReferenceType
        ' A new receipt object is created on each call, replacing whatever the caller passed in by
        ' reference.
        pOutSalesReceipt = New SalesReceipt()
		pOutSalesReceipt.CustomerRef = New Intuit.Ipp.Data.ReferenceType
		pOutSalesReceipt.CustomerRef.Value = pCustId

		If Not pDocNum Is Nothing Then
			pOutSalesReceipt.DocNumber = pDocNum
		End If
		' Date.TryParse reads the text in the current culture; an unparseable value stops the
		' function with False before any other field is set.
		If aIsNotNil(pTxnDate) Then
			If Date.TryParse(pTxnDate, myDate) Then
				pOutSalesReceipt.TxnDate = myDate
				pOutSalesReceipt.TxnDateSpecified = True
			Else
				pOutReason = "Invalid TxnDate " & pTxnDate
				pOutReason = "Invalid date " & pTxnDate
				Return False
			End If
		End If

		' With the default NotApplicable the Specified flag stays False, so the property is left
		' out of the request.
		If pGlobalTaxCalculation <> GlobalTaxCalculationEnum.NotApplicable Then
			pOutSalesReceipt.GlobalTaxCalculation = pGlobalTaxCalculation
			pOutSalesReceipt.GlobalTaxCalculationSpecified = True
		End If

		' A blank address falls back to the customer's own address when pUseEmailByDefault is
		' True; that lookup may also write pOutReason.
		If pEmailAddr = "" Then
			If pUseEmailByDefault Then
				pEmailAddr = GetEmailFromCustomerId(pCustId, pOutReason)
			End If
		End If

		If pEmailAddr <> "" Then
			pOutSalesReceipt.BillEmail = New EmailAddress
			pOutSalesReceipt.BillEmail.Address = pEmailAddr
		End If

		'------------------------------------------
        objTxnTaxDetail = New TxnTaxDetail()
		' tax line
		If pTaxAmt <> 0 OrElse pDoTax Then
            objTxnTaxDetail = QBAPITaxLineAdd(pTaxCode, pTaxCodeID, "", "", False, "")
            If Not objTxnTaxDetail Is Nothing Then
                pOutSalesReceipt.TxnTaxDetail = objTxnTaxDetail
            End If
        End If

        If Not String.IsNullOrEmpty(pPrivateNote) Then
            pOutSalesReceipt.PrivateNote = pPrivateNote
        End If

        If Not String.IsNullOrEmpty(pCustomerMemo) Then
            pOutSalesReceipt.CustomerMemo = New MemoRef
            pOutSalesReceipt.CustomerMemo.Value = pCustomerMemo
        End If

        'Class
        If Not String.IsNullOrEmpty(pClass) Then
            pOutSalesReceipt.ClassRef = New ReferenceType()
            pOutSalesReceipt.ClassRef.name = pClass
        End If

        If Not String.IsNullOrEmpty(pShipMethod) Then
            pOutSalesReceipt.ShipMethodRef = New ReferenceType
            pOutSalesReceipt.ShipMethodRef.name = pShipMethod
            pOutSalesReceipt.ShipMethodRef.Value = pShipMethod
        End If

		' This replaces the EmailAddress set above; since pEmailAddr already holds any default
		' found earlier, the second lookup only runs if the first one came back blank, and a
		' still-blank address leaves an empty EmailAddress on the receipt.
		pOutSalesReceipt.BillEmail = New EmailAddress
		If pEmailAddr = "" Then
			If pUseEmailByDefault Then
				pEmailAddr = GetEmailFromCustomerId(pCustId, pOutReason)
			End If
		End If
		If pEmailAddr <> "" Then
			pOutSalesReceipt.BillEmail.Address = pEmailAddr
		End If

        ' Either a name or an Id enables this block; with no Id, QBAPIPaymentMethodQuery resolves
        ' the name and writes the Id back through pOutInPaymentMethodId, and an empty result exits
        ' through UnHook with False.
        If (pPaymentMethod <> "" OrElse pOutInPaymentMethodId <> "") Then

            If pOutInPaymentMethodId = "" Then
                paymentMethodsList = QBAPIPaymentMethodQuery(pPaymentMethod, Nothing, pOutInPaymentMethodId, pOutReason)

                If aIsNothingOrEmpty(paymentMethodsList, "") Then
                    pOutReason = "Payment method not found " & pPaymentMethod
                    GoTo UnHook
                End If
            End If

            pOutSalesReceipt.PaymentMethodRef = New Intuit.Ipp.Data.ReferenceType With {
                .Value = pOutInPaymentMethodId
            }
        End If
        ' Ship date and due date failures jump to UnHook rather than returning directly, so the
        ' result is still False; the due date failure also appends its reason to lblMsg_Text.
        If aIsNotNil(pShipDate) Then
            If Date.TryParse(pShipDate, myDate) Then
                pOutSalesReceipt.ShipDate = myDate
                pOutSalesReceipt.ShipDateSpecified = True
            Else
                pOutReason = "Invalid Ship Date " & pShipDate
                pOutReason = "Invalid ShipDate " & pShipDate
                GoTo UnHook
            End If
        End If

        If pDueDate <> "" Then
            If Date.TryParse(pDueDate, myDate) Then
                pOutSalesReceipt.DueDate = myDate
                pOutSalesReceipt.DueDateSpecified = True
            Else
                pOutReason = "Invalid Due date " & pDueDate
                lblMsg_Text = lblMsg_Text & pOutReason
                GoTo UnHook
            End If
        End If


        ' WhereAt records the current step in shared state, so an error raised while building an
        ' address can be traced to bill or ship.
        WhereAt = "Do pOutSalesReceipt Bill addr"
        If Not pBillAddrAR Is Nothing Then
            pOutSalesReceipt.BillAddr = DoCommonAddr(pBillAddrAR)
        End If
        WhereAt = "Do pOutSalesReceipt Ship addr"
        If Not pShipAddrAR Is Nothing Then
            pOutSalesReceipt.ShipAddr = DoCommonAddr(pShipAddrAR)
        End If

        QBSetVal(pOutSalesReceipt.TrackingNum, pTrackingNum, False, False, False, True, False, "")

		'-------------------------
		Dim lDeptId As String = Nothing
		' An explicit Id wins and the name is only queried when the Id is empty; apostrophes are
		' escaped for the query text, so A'B is sent as A\'B. A failed query, or no match
		' (Department0 is Nothing, so reading Id throws), is caught and returns False.
		If Not String.IsNullOrEmpty(pDepartment) OrElse Not String.IsNullOrEmpty(pDepartmentID) Then
			lDeptId = pDepartmentID

			If String.IsNullOrEmpty(lDeptId) Then
				mQuery = "SELECT * FROM Department WHERE Name = '" & Replace(pDepartment, "'", "\'") & "' MaxResults 1"

				DepartmentQueryService = New QueryService(Of Department)(context)
				Try
					Department0 = DepartmentQueryService.ExecuteIdsQuery(mQuery, QueryOperationType.query).FirstOrDefault()
                    lDeptId = Department0.Id
                Catch ex As Exception
					pOutReason = " Dept/loc query failed " & ex.Message
					Return False
				End Try
			End If
			If Not String.IsNullOrEmpty(lDeptId) Then
				pOutSalesReceipt.DepartmentRef = New Intuit.Ipp.Data.ReferenceType
				pOutSalesReceipt.DepartmentRef.Value = lDeptId
			End If
		End If
		'---------------------------
		Dim lTermsID As String = Nothing
		' Terms follow the same rule as the department: the Id first, else a name lookup whose
		' failure or missing match returns False.
		If Not String.IsNullOrEmpty(pTerms) OrElse Not String.IsNullOrEmpty(pTermsID) Then
			lTermsID = pTermsID
			If String.IsNullOrEmpty(lTermsID) Then
				mQuery = "SELECT * FROM Term WHERE Name = '" & Replace(pTerms, "'", "\'") & "' MaxResults 1"

				TermQueryService = New QueryService(Of Term)(context)
				Try
					Term0 = TermQueryService.ExecuteIdsQuery(mQuery, QueryOperationType.query).FirstOrDefault()
                    lTermsID = Term0.Id

                Catch ex As Exception
					pOutReason = " pOutSalesReceipt Terms query failed " & ex.Message
					Return False
				End Try
			End If
			If Not String.IsNullOrEmpty(lTermsID) Then
				pOutSalesReceipt.SalesTermRef = New Intuit.Ipp.Data.ReferenceType
				pOutSalesReceipt.SalesTermRef.Value = lTermsID
			End If
		End If

		' Header-only mode: the receipt is built but not sent, and True means only that every
		' field above was accepted.
		If Not pDoLineTest Then
			lResultBool = True
			Return lResultBool
		End If

		ItemQueryService = New QueryService(Of Intuit.Ipp.Data.Item)(context)

		mQuery = "Select * From Item StartPosition 1 MaxResults 1"

		' Only this query runs, since it replaces the text assigned on the line above; an item
		' named Test must exist or the function exits False.
		mQuery = "Select * From Item Where Name='Test'  MaxResults 1"

		Item0 = ItemQueryService.ExecuteIdsQuery(mQuery, QueryOperationType.query).FirstOrDefault()
		If Item0 Is Nothing Then
			pOutReason = "Item not found Test"
			GoTo UnHook
		End If

		' One sample line: Qty 4 at unit price 25 gives 100, matching the Amount set on the line.
		qbErrNumber = 3
		mListOfLines = New List(Of Intuit.Ipp.Data.Line)()
		mLine = New Intuit.Ipp.Data.Line
		mItemLineDetail = New Intuit.Ipp.Data.SalesItemLineDetail()
		i = 0
		mLine.Amount = 100
		mLine.AmountSpecified = True

		mLine.Description = "line 1"
		mLine.DetailType = Intuit.Ipp.Data.LineDetailTypeEnum.SalesItemLineDetail
		mLine.DetailTypeSpecified = True


		mItemLineDetail.Qty = 4
		mItemLineDetail.QtySpecified = True

		mItemLineDetail.ItemRef = New Intuit.Ipp.Data.ReferenceType With {
			.name = Item0.Name,
			.Value = Item0.Id
		}

		' AnyIntuitObject is a choice field; ItemElementName tells the serializer the 25D it holds
		' is a unit price.
		mItemLineDetail.AnyIntuitObject = 25D
		mItemLineDetail.ItemElementName = Intuit.Ipp.Data.ItemChoiceType.UnitPrice
		mItemLineDetail.TaxCodeRef = New Intuit.Ipp.Data.ReferenceType With {
			.Value = "TAX"
		}


		mLine.AnyIntuitObject = mItemLineDetail
		mListOfLines.Add(mLine)

		pOutSalesReceipt.Line = mListOfLines.ToArray()

		Try
			' Add returns the stored receipt, and success is judged only by that result being
			' non-Nothing.
			UpdatedSalesReceipt = InvoiceService.Add(pOutSalesReceipt)

			lResultBool = Not UpdatedSalesReceipt Is Nothing
			If lResultBool Then
				pOutReason = "pOutSalesReceipt created OK "
			Else
				pOutReason = "pOutSalesReceipt could not be created "
			End If
		Catch ex As Exception
			Dim list As String = ""
			' Service errors arrive wrapped, so the IdsException is taken from InnerException and
			' the Detail of its first inner error is appended to give the specific reason.
			Dim idsEx As IdsException = TryCast(ex.InnerException, IdsException)
			If idsEx IsNot Nothing Then
				If idsEx.InnerExceptions IsNot Nothing Then
					If idsEx.InnerExceptions.Count > 0 Then
						list = vbCrLf & idsEx.Message & vbCrLf & idsEx.InnerExceptions(0).Detail
					End If
				End If
			End If
			pOutReason = Convert.ToString(" " & ex.Message) & list
			Return lResultBool
		End Try

' Shared exit for the GoTo jumps; at each jump lResultBool is still False.
UnHook:
        Return lResultBool
    End Function
End Class
