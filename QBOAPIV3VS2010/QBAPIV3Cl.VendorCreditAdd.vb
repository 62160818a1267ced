' Builds a QuickBooks Online VendorCredit from loose string arguments and sends it to the data
' service only when a line test is requested. The context and data service come from the shared
' theContext and TheDataService, and QBAPIHouseKeeper runs first when no context exists yet. Names
' given for the AP account, vendor and department are resolved to ids through the account, vendor
' and department query helpers, and an id argument always wins over a name. A missing vendor, AP
' account, department or test item, or an unreadable date, returns False with the cause in
' pOutReason, while the built object is handed back through the ByRef pVendorCredit.
Imports Microsoft.VisualBasic
Imports System
Imports System.Security.Cryptography
Imports System.Web
Imports System.Text.RegularExpressions
Imports DevDefined.OAuth.Framework
Imports DevDefined.OAuth.Consumer
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Utility
Imports Intuit.Ipp.LinqExtender
Imports Intuit.Ipp.Exception
Partial Public Class QBAPIV3Cl


#Region "QB API Vendor Credit Add"
  Public Shared Function QBAPIVendorCreditAddSub(ByRef pVendorCredit As VendorCredit, Optional ByVal pVendorId As String = Nothing, Optional ByVal pVendor As String = Nothing, Optional ByVal pTxnDate As String = Nothing, Optional ByVal pDocNum As String = Nothing, Optional ByVal pShipDate As String = Nothing, Optional ByVal pDoLineTest As Boolean = False, Optional ByVal pPrivateNote As String = Nothing, Optional ByVal pVendorMemo As String = Nothing, Optional ByVal pVendorCreditAddrAR As String() = Nothing, Optional ByVal pShipAddrAR As String() = Nothing, Optional ByVal pClass As String = Nothing, Optional ByVal pClassID As String = Nothing, Optional ByVal pDueDate As String = Nothing, Optional ByVal pShipMethod As String = Nothing, Optional ByVal pShipMethodID As String = Nothing, Optional ByVal pPrintStatus As String = Nothing, Optional ByVal pEmailStatus As String = Nothing, Optional ByVal pAccntAccPay As String = Nothing, Optional ByVal pAccntAccPayId As String = Nothing, Optional ByVal pAutoDoc As Boolean = False, Optional ByVal pEmailAddr As String = Nothing, Optional ByVal pUseEmailByDefault As Boolean = True, Optional ByVal pDepartment As String = Nothing, Optional ByVal pDepartmentID As String = Nothing, Optional ByVal pTerms As String = Nothing, Optional ByVal pTermsID As String = Nothing, Optional ByVal pTaxCode As String = Nothing, Optional ByVal pTaxCodeID As String = Nothing, Optional ByVal pTaxAmt As Decimal = Nothing, Optional ByVal pDoTax As Boolean = True, Optional ByVal pDiscountCode As String = Nothing, Optional ByVal pDiscountCodeID As String = Nothing, Optional ByVal pDiscountAmt As String = Nothing, Optional ByVal pCust As String = Nothing, Optional ByVal pCustId As String = Nothing, Optional ByVal pApplyTaxAfterDiscount As Boolean = False, Optional ByRef pOutReason As String = "") As Boolean
    Dim lAccessToken As String, lAccessTokenSecret As String, lConsumerKey As String, lConsumerSecret As String
    Dim retval As Boolean = False
    Dim DataService As DataService = Nothing
    Dim qbContext As ServiceContext = Nothing
    ' An id supplied by the caller is used as is; the vendor name is looked up only when this
    ' stays empty.
    Dim vendorid As String = pVendorId ' by default, always id qb vendor
    Dim realmId As String = ""
    Dim chkString As String = ""
    Dim _setTax As Integer = 0
    lAccessToken = "" : lAccessTokenSecret = "" : lConsumerKey = "" : lConsumerSecret = ""
    pOutReason = ""
    ' When the shared context is missing, the housekeeper runs to set one up; if it fails, the
    ' call ends with False and the housekeeper's reason stays in pOutReason.
    If theContext Is Nothing Then
      If Not QBAPIHouseKeeper(realmId, lAccessToken, lAccessTokenSecret, lConsumerKey, lConsumerSecret, qbContext, DataService, False, Nothing, pOutReason) Then Return False
    End If
    ' The locals are then always taken from the shared theContext and TheDataService, replacing
    ' whatever the housekeeper wrote into them.
    qbContext = theContext
    DataService = TheDataService

    Dim taxCodeService As New QueryService(Of TaxCode)(qbContext) : Dim taxCodeAR As TaxCode = Nothing : Dim taxCodeARId As String = Nothing
    ' Any object the caller passed in is discarded; the ByRef parameter now holds a fresh
    ' VendorCredit that the rest of the method fills.
    pVendorCredit = New VendorCredit

    'accnts payable name?
    If pAccntAccPay <> "" Or pAccntAccPayId <> "" Then

      ' leave for now to use setval
      If pAccntAccPayId = "" Then

        ' With no AP id, the account is looked up by name and the first match's Id is used. VB
        ' compares Nothing as equal to an empty string, so a Nothing id also takes this path.
        Dim accts2 As List(Of Account) = QBAPIAccountQuerySub("", pAccntAccPay, Nothing, Nothing, Nothing, Nothing, Nothing, "", "", False, True, Nothing, "true", pOutReason)
        If CommonStubNew.aIsNothingOrEmpty(accts2, "") Then
          ' Exit Function returns the Boolean default, False, with the account name in the reason.
          pOutReason = "VendorCredit AP account not found " & pAccntAccPay : Exit Function
          ' if no id and no match
        End If
        pAccntAccPayId = accts2.Item(0).Id
        pVendorCredit.APAccountRef = New ReferenceType()
        pVendorCredit.APAccountRef.Value = pAccntAccPayId
        QBSetVal(pVendorCredit.APAccountRef.name, pAccntAccPay, False, False, False, True, False, "")
      Else
        ' A supplied AP id goes into the reference as given, with no lookup.
        pVendorCredit.APAccountRef = New ReferenceType With {.Value = pAccntAccPayId}
      End If
    End If


    Try
      ' At least one of vendor name or vendor id is required.
      If String.IsNullOrEmpty(pVendor) = True AndAlso String.IsNullOrEmpty(pVendorId) = True Then ' NO vendor amt?
        pOutReason = " PO Vendor is missing" : Return retval
      End If

      ' vendor, default to unknown
      Dim venList As List(Of Intuit.Ipp.Data.Vendor)

      Dim qbven As Intuit.Ipp.Data.Vendor : qbven = Nothing

      'only going to QB maybe
      If String.IsNullOrEmpty(vendorid) Then

        ' Only the first vendor returned by the name query is used, so a name matching several
        ' vendors takes whichever comes first.
        venList = QBAPIVendorQuerySub(pVendor, Nothing, "", "", "", "", "")


        If venList Is Nothing OrElse venList.Count < 1 Then
          pOutReason = " Vendor not found in QuickBooks " & pVendor : Return retval
        End If

        qbven = venList.Item(0)
        vendorid = qbven.Id
        _setTax = 3
      End If
    Catch ex As Exception
      ' When the failure wraps an IdsException, its message and the first inner detail are
      ' appended so the service's own explanation reaches the caller.
      pOutReason = "AB API Vendor Credit Add Sub Err=" & ex.Message & vbCrLf
      Dim idsEx As IdsException = TryCast(ex.InnerException, IdsException)
      If idsEx IsNot Nothing AndAlso idsEx.InnerExceptions IsNot Nothing AndAlso idsEx.InnerExceptions.Count > 0 Then
        pOutReason += vbCrLf & idsEx.Message & vbCrLf & idsEx.InnerExceptions(0).Detail
      End If
      Return retval
    End Try
    With pVendorCredit

      ' VendorRef carries only the id, taken from the caller or from the vendor lookup.
      .VendorRef = New ReferenceType With {.Value = vendorid}

      If Not String.IsNullOrEmpty(pDocNum) Then
        .DocNumber = pDocNum
      End If

      If pTxnDate <> "" Then
        ' IsDate guards DateTime.Parse, so a bad date ends the call with False instead of
        ' throwing.
        If Not IsDate(pTxnDate) Then pOutReason = "Invalid VendorCredit txndate " & pTxnDate : Exit Function
        .TxnDate = DateTime.Parse(pTxnDate)
        .TxnDateSpecified = True
      End If

      Dim txtd As TxnTaxDetail = New TxnTaxDetail()
      ' Because pDoTax defaults to True, a tax detail is requested on every call unless the caller
      ' turns it off and leaves pTaxAmt at zero; a Nothing result from QBAPITaxLineAdd leaves
      ' TxnTaxDetail unset.
      If pTaxAmt <> 0 OrElse pDoTax = True Then
        txtd = QBAPITaxLineAdd(pTaxCode, pTaxCodeID, "", "", False, "")
        If txtd IsNot Nothing Then .TxnTaxDetail = txtd
      End If


      If Not String.IsNullOrEmpty(pPrivateNote) Then
        .PrivateNote = pPrivateNote
      End If

      If Not String.IsNullOrEmpty(pVendorMemo) Then
        .Memo = pVendorMemo
      End If


      CommonStubNew.WhereAt = "Do pVendorCredit pVendorCredit addr"

      CommonStubNew.WhereAt = "Do pVendorCredit Ship addr"
      Dim deptGotId As String = Nothing
      If Not String.IsNullOrEmpty(pDepartment) OrElse Not String.IsNullOrEmpty(pDepartmentID) Then

        ' A department id wins over the name.
        deptGotId = pDepartmentID

        'name passed and not guid
        If String.IsNullOrEmpty(deptGotId) Then

          ' This helper only confirms that the name exists; the id comes from the direct query
          ' below.
          Dim depts2 As List(Of Department) = QBAPIDepartmentQuerySub(pDepartment, Nothing, "", "", Nothing, "")

          ' didn't find it...
          If depts2 Is Nothing OrElse depts2.Count < 1 Then
            pOutReason = "Department/Department not found " & pDepartment
            Return False
          End If

          ' Backslashes are escaped before quotes so the backslash added for each quote is not
          ' doubled again; a name A'B becomes A\'B.
          chkString = "SELECT * FROM Department WHERE Name = '" & pDepartment.Replace("\", "\\").Replace("'", "\'") & "' MaxResults 1"
          Dim deptQSvc As New QueryService(Of Department)(qbContext)
          Dim deptQbDir As Department
          ' If this query throws, including when it finds no row and .Id is read on Nothing, the
          ' reason is recorded but the method carries on without a DepartmentRef.
          Try
            deptQbDir = deptQSvc.ExecuteIdsQuery(chkString).FirstOrDefault
            deptGotId = deptQbDir.Id
          Catch ex As Exception
            pOutReason = " Dept/loc query failed " & ex.Message
          End Try

        End If

        If Not String.IsNullOrEmpty(deptGotId) Then
          .DepartmentRef = New ReferenceType()
          .DepartmentRef.Value = deptGotId
        End If

      End If



      Dim crTxID As String = Nothing

      ' Without the line test the method returns True here. The VendorCredit is only built and
      ' returned through pVendorCredit, never sent to the data service, and pOutReason may still
      ' hold a department query message.
      If Not pDoLineTest Then 'no test 
        Return True
      End If

      Dim qsList As New QueryService(Of Intuit.Ipp.Data.Item)(qbContext)
      chkString = "Select * From Item StartPosition 1 MaxResults 1"
      ' The test line needs an existing item whose name is exactly Test.
      chkString = "Select * From Item Where Name='Test'  MaxResults 1"
      Dim qbItem As Intuit.Ipp.Data.Item = qsList.ExecuteIdsQuery(chkString).FirstOrDefault()
      If qbItem Is Nothing Then
        pOutReason = "VendorCredit test item not found" : Return retval
      End If

      _setTax = 3

      Dim billLines As New List(Of Line) 'bill
      Dim oneBillLine As New Line
      Dim lineDetail As New ItemBasedExpenseLineDetail
      Dim nextLine As Integer = 0

      ' The amount matches quantity times unit price: 4 × 25 = 100.
      oneBillLine.Amount = 100D
      oneBillLine.AmountSpecified = True

      oneBillLine.Description = "line 1"
      oneBillLine.DetailType = LineDetailTypeEnum.ItemBasedExpenseLineDetail
      oneBillLine.DetailTypeSpecified = True

      lineDetail.Qty = 4D
      lineDetail.QtySpecified = True
      lineDetail.ItemRef = New ReferenceType() With {.name = qbItem.Name, .Value = qbItem.Id}
      ' The unit price is set through the choice element: AnyIntuitObject holds the value and
      ' ItemElementName says which field it fills.
      lineDetail.AnyIntuitObject = 25D
      lineDetail.ItemElementName = ItemChoiceType.UnitPrice
      lineDetail.TaxCodeRef = New ReferenceType() With {.Value = "TAX"}

      oneBillLine.AnyIntuitObject = lineDetail

      billLines.Add(oneBillLine)

      'txndetail bills are filled in
      .Line = billLines.ToArray()

      Try
        ' Success is judged only by a non-null response; the returned entity, with its
        ' server-assigned Id, is not copied back into pVendorCredit.
        Dim bResponse = DataService.Add(Of VendorCredit)(pVendorCredit)

        retval = (bResponse IsNot Nothing)

        If retval Then
          CommonStubNew.WhereAt = "VendorCredit created OK "

        Else
          pOutReason = "VendorCredit could not be created " & pOutReason
        End If

      Catch ex As Exception
        ' Exceptions are folded into pOutReason the same way as in the vendor lookup, and the call
        ' returns False.
        Dim idsEx As String = ""
        Dim idsEx2 As IdsException = TryCast(ex.InnerException, IdsException)
        If idsEx2 IsNot Nothing AndAlso idsEx2.InnerExceptions IsNot Nothing AndAlso idsEx2.InnerExceptions.Count > 0 Then
          idsEx = vbCrLf & idsEx2.Message & vbCrLf & idsEx2.InnerExceptions(0).Detail
        End If
        pOutReason = Convert.ToString(" " & ex.Message) & idsEx
        Return retval

      End Try

    End With

    Return retval

  End Function


#End Region ' qb vendorCredit


End Class ' partial end
