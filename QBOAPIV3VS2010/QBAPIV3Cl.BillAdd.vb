' Builds a QuickBooks Online Bill in the caller's pBill from string arguments, and sends it only
' in line-test mode. Names are turned into Ids by lookups: the AP account through
' QBAPIAccountQuerySub, the vendor through QBAPIVendorQuerySub, and department and terms through
' IDS queries on the shared theContext. An Id passed in skips its lookup. Any failed required step
' writes pOutReason and returns False. With pDoLineTest False the method returns True once the
' header is built, without calling the data service. With it True, one fixed test line is attached
' and the Bill is posted through TheDataService.
Imports System
Imports System.Collections.Generic
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.QueryFilter
Imports System.Text
Imports System.Web.HttpServerUtility
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Diagnostics

Imports System.Linq
Imports Intuit.Ipp.Security


Partial Public Class QBAPIV3Cl

    'Bill
    Public Shared Function QBAPIBillAddSub(ByRef pBill As Bill, _
               Optional ByVal pVendorId As String = Nothing, _
               Optional ByVal pVendor As String = Nothing, _
              Optional ByVal pTxnDate As String = Nothing, _
               Optional ByVal pDocNum As String = Nothing, _
                Optional ByVal pShipDate As String = Nothing, _
                Optional ByVal pDoLineTest As Boolean = False, _
                Optional ByVal pPrivateNote As String = Nothing, _
                Optional ByVal pVendorMemo As String = Nothing, _
                Optional ByVal pBillAddrAR() As String = Nothing, _
                Optional ByVal pShipAddrAR() As String = Nothing, _
                Optional ByVal pClass As String = Nothing, _
                Optional ByVal pClassID As String = Nothing, _
                Optional ByVal pDueDate As String = Nothing, _
                Optional ByVal pShipMethod As String = Nothing, _
                Optional ByVal pShipMethodID As String = Nothing, _
                Optional ByVal pPrintStatus As String = Nothing, _
               Optional ByVal pEmailStatus As String = Nothing, _
                Optional ByVal pAccntAccPay As String = Nothing, _
                Optional ByVal pAccntAccPayId As String = Nothing, _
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
            Optional ByVal pCust As String = Nothing, _
            Optional ByVal pCustId As String = Nothing, _
             Optional ByVal pApplyTaxAfterDiscount As Boolean = False, _
            Optional ByVal pTotalAmt As String = "", _
            Optional ByVal pAllowDupDocNum As Boolean = False, _
            Optional ByVal pIncludeQueryParam As List(Of String) = Nothing, _
              Optional ByRef pOutReason As String = "") As Boolean


        ' These start empty and are only handed to QBAPIHouseKeeper; nothing later in the method
        ' reads them.
        Dim lConsumerKey As String
        Dim lConsumerSecret As String
        Dim lAccessTokenSecret As String, lRealmId As String
        Dim lAccessToken As String

        Dim Retb As Boolean = False
        Dim TheLocalDataService As DataService = Nothing
        Dim TheLocalContext As ServiceContext = Nothing
        Dim TheQuery As String = ""
        Dim DueDate As DateTime
        Dim mypos As Integer = 0


        Dim qboItem As Item
        Dim line As Line
        Dim Lines As List(Of Line)
        Dim pos As Integer
        Dim SalesLineItemDetail As ItemBasedExpenseLineDetail
        Dim DeptId As String, TermsId As String
        Dim VendorId As String = pVendorId

        ' INITS

        lRealmId = ""
        lAccessToken = ""
        lAccessTokenSecret = ""
        lConsumerKey = ""
        lConsumerSecret = ""
        pOutReason = ""

        ' Housekeeping runs only when no shared context exists yet. Either way, the rest of the
        ' method works with the shared theContext and TheDataService, not with the locals given to
        ' the call.
        If theContext Is Nothing AndAlso Not QBAPIHouseKeeper(lRealmId, lAccessToken, _
                    lAccessTokenSecret, lConsumerKey, _
                    lConsumerSecret, TheLocalContext, _
                   TheLocalDataService, _
                   False, Nothing, pOutReason) Then
            Return False
        End If

        TheLocalContext = theContext
        TheLocalDataService = TheDataService


        Dim svcQBO As New QueryService(Of TaxCode)(TheLocalContext)
        Dim qboTaxCode As TaxCode = Nothing
        Dim pClassQB As String = Nothing

        ' pBill is ByRef and replaced here, so any object the caller passed in is discarded.
        pBill = New Bill
        ' Include lives on the shared context, so it is set on every call. Only pAllowDupDocNum
        ' gives a new list holding "allowduplicatedocnum". A given list is copied, plus that flag
        ' when asked. Neither gives Nothing, so a flag from an earlier call does not carry over.
        ' Copying leaves the caller's list unchanged.
        If pAllowDupDocNum OrElse pIncludeQueryParam IsNot Nothing Then
            If pIncludeQueryParam Is Nothing Then
                pIncludeQueryParam = New List(Of String)
                pIncludeQueryParam.Add("allowduplicatedocnum")
                theContext.Include = pIncludeQueryParam
            Else
                theContext.Include = New List(Of String)(pIncludeQueryParam)
                If pAllowDupDocNum AndAlso Not theContext.Include.Contains("allowduplicatedocnum") Then theContext.Include.Add("allowduplicatedocnum")
            End If
        Else
            theContext.Include = Nothing
        End If

        ' Do pBill AP Account
        '--------------------------------------
        If pAccntAccPay <> "" OrElse pAccntAccPayId <> "" Then
            ' An Id wins over a name. A name alone is resolved by QBAPIAccountQuerySub and the
            ' first match's Id is used, while no match ends the build with False.
            If pAccntAccPayId = "" Then
                Dim QBOAcctList As List(Of Account) = QBAPIAccountQuerySub("", pAccntAccPay, Nothing, Nothing, Nothing, Nothing, Nothing, "", "", False, True, Nothing, "true", pOutReason)
                Dim theReasonMsg As String = ""
                If CommonStubNew.aIsNothingOrEmpty(QBOAcctList, theReasonMsg) Then
                    pOutReason = "Bill AP account not found " & pAccntAccPay
                    GoTo ExitFunction
                End If
                pAccntAccPayId = QBOAcctList.Item(0).Id
            End If

            pBill.APAccountRef = New ReferenceType
            pBill.APAccountRef.Value = pAccntAccPayId

            If pAccntAccPay <> "" Then QBSetVal(pBill.APAccountRef.name, pAccntAccPay, False, False, False, True, False, "")

        End If

        Try
            ' Either the vendor name or the Id is enough; with neither, the method stops before
            ' any query.
            If String.IsNullOrEmpty(pVendor) And String.IsNullOrEmpty(pVendorId) Then
                pOutReason = " PO Vendor is missing"
                Return Retb
            End If
            Dim QBOVendor As Vendor = Nothing
            ' The first result of the name query is taken, so when several vendors match, the
            ' first one returned wins.
            If String.IsNullOrEmpty(VendorId) Then ' do name query
                Dim QBOVendorList As List(Of Vendor) = QBAPIVendorQuerySub(pVendor, Nothing, "", "", "", "", "")
                If QBOVendorList Is Nothing OrElse QBOVendorList.Count < 1 Then
                    pOutReason = " Vendor not found in QuickBooks " & pVendor
                    Return Retb
                End If
                QBOVendor = QBOVendorList.Item(0)
                VendorId = QBOVendor.Id
                mypos = 3
            End If

        Catch ex As Exception
            pOutReason = "AB API BIll Add sub Err=" & ex.Message & vbNewLine

            ' For SDK failures, the message of the inner IdsException and the Detail of its first
            ' inner exception are appended to the outer message.
            Dim myIdsException As IdsException = TryCast(ex.InnerException, IdsException)
            If myIdsException IsNot Nothing AndAlso myIdsException.InnerExceptions IsNot Nothing AndAlso myIdsException.InnerExceptions.Count > 0 Then
                pOutReason &= vbNewLine & myIdsException.Message & vbNewLine & myIdsException.InnerExceptions(0).Detail
            End If
            Return Retb
        End Try

        ' Vendor Ref
        pBill.VendorRef = New ReferenceType With {
            .Value = VendorId
       }
        ' An empty document number is left unset on the Bill.
        If Not String.IsNullOrEmpty(pDocNum) Then pBill.DocNumber = pDocNum


        If pTxnDate <> "" Then
            ' IsDate guards DateTime.Parse, which throws on bad text. The due date below uses
            ' TryParse instead, and also appends its failure text to lblMsg_Text.
            If Not IsDate(pTxnDate) Then
                pOutReason = "Invalid bill txndate " & pTxnDate
                GoTo ExitFunction
            Else
                pBill.TxnDate = DateTime.Parse(pTxnDate)
                pBill.TxnDateSpecified = True
            End If
        End If
        If pDueDate <> "" Then
            If Not DateTime.TryParse(pDueDate, DueDate) Then
                pOutReason = "Invalid Due date " & pDueDate
                CommonStubNew.lblMsg_Text = CommonStubNew.lblMsg_Text & pOutReason
                GoTo ExitFunction

            Else
                pBill.DueDate = DueDate
                pBill.DueDateSpecified = True
            End If
        End If

        If pTotalAmt <> "" Then
            ' TryParse writes straight into pBill.TotalAmt. For example, "125.50" sets 125.50 and
            ' marks the total as specified, while "12x" fails and stops the build.
            If Decimal.TryParse(pTotalAmt, pBill.TotalAmt) = False Then
                pOutReason = "Total Amount not valid " & pTotalAmt
                GoTo ExitFunction
            Else
                pBill.TotalAmtSpecified = True
            End If
        End If

        'If the Tax Amount is >0 but no Code or rate passed in then do a query for Default the company uses, 
        ' since the ST code is prob inferred for the default company used by the bill (even though NOT passed in). 
        '... Otherwise the Bill add will fail.

        Dim pTaxDtl As New TxnTaxDetail
        ' With the defaults (pTaxAmt 0, pDoTax True) the tax lookup still runs; only pDoTax False
        ' with a zero amount skips it. A Nothing result leaves TxnTaxDetail unset.
        If pTaxAmt <> 0 OrElse pDoTax Then ' pDoTax means Do a Canned Tax Code query even if  pTaxAmt = 0

            pTaxDtl = QBAPITaxLineAdd(pTaxCode, pTaxCodeID, "", "", False, "")
            If pTaxDtl IsNot Nothing Then
                pBill.TxnTaxDetail = pTaxDtl
            End If
        End If

        If Not String.IsNullOrEmpty(pPrivateNote) Then pBill.PrivateNote = pPrivateNote
        If Not String.IsNullOrEmpty(pVendorMemo) Then pBill.Memo = pVendorMemo

        ' Do pBill addr
        CommonStubNew.WhereAt = "Do pBill pBill addr"

        ' Do pBill Ship addr
        CommonStubNew.WhereAt = "Do pBill Ship addr"
        ' A Nothing array leaves ShipAddr unset; otherwise DoCommonAddr turns the array into the
        ' address object.
        If pShipAddrAR IsNot Nothing Then
            pBill.ShipAddr = DoCommonAddr(pShipAddrAR)
        End If

        'Do department/location
        '---------------------------------

        DeptId = Nothing
        If Not String.IsNullOrEmpty(pDepartment) OrElse Not String.IsNullOrEmpty(pDepartmentID) Then
            DeptId = pDepartmentID
            If String.IsNullOrEmpty(DeptId) Then
                ' With only a name, QBAPIDepartmentQuerySub must find at least one match or the
                ' method returns False. The Id then comes from a second IDS query on the exact
                ' Name.
                Dim QBODeptList As List(Of Department) = QBAPIDepartmentQuerySub(pDepartment, Nothing, "", "", Nothing, "")
                If QBODeptList Is Nothing OrElse QBODeptList.Count < 1 Then
                    pOutReason = "Department/Department not found " & pDepartment
                    Return Retb
                End If

                Dim QBOLocationQBO As Department

                ' Single quotes are escaped with a backslash for the query text, so Bob's becomes
                ' Bob\'s.
                TheQuery = "SELECT * FROM Department WHERE Name = '" & pDepartment.Replace("'", "\'") & "' MaxResults 1"
                Dim svcQBOLocation As New QueryService(Of Department)(TheLocalContext)

                Try
                    ' When the query finds nothing, FirstOrDefault gives Nothing and reading .Id
                    ' throws. The catch records the reason, but the build continues without a
                    ' DepartmentRef.
                    QBOLocationQBO = svcQBOLocation.ExecuteIdsQuery(TheQuery).FirstOrDefault()
                    DeptId = QBOLocationQBO.Id

                Catch ex As Exception
                    pOutReason = " Dept/loc query failed " & ex.Message
                End Try

            End If

            If Not String.IsNullOrEmpty(DeptId) Then
                pBill.DepartmentRef = New ReferenceType()
                pBill.DepartmentRef.Value = DeptId
            End If
        End If

        ' Do TERMS
        '----------------------------
        TermsId = Nothing
        If Not String.IsNullOrEmpty(pTerms) OrElse Not String.IsNullOrEmpty(pTermsID) Then
            TermsId = pTermsID
            If String.IsNullOrEmpty(TermsId) Then
                ' Unlike the department case, any failure here, including no matching term,
                ' returns False.
                TheQuery = "SELECT * FROM Term WHERE Name = '" & pTerms.Replace("'", "\'") & "' MaxResults 1"
                Dim qboTermService As New QueryService(Of Term)(TheLocalContext)
                Dim qboTerm As Term
                Try
                    qboTerm = qboTermService.ExecuteIdsQuery(TheQuery).FirstOrDefault()
                    TermsId = qboTerm.Id
                Catch ex As Exception
                    pOutReason = " pBill Terms query failed " & ex.Message
                    Return Retb
                End Try
            End If

            If Not String.IsNullOrEmpty(TermsId) Then
                pBill.SalesTermRef = New ReferenceType()
                pBill.SalesTermRef.Value = TermsId
            End If
        End If


        ' Header-only mode: pBill holds everything except lines and has not been sent.
        If pDoLineTest = False Then
            Retb = True
            Return Retb
        End If

        ' Test LINES here
        Dim svcItem As QueryService(Of Item) = New QueryService(Of Item)(TheLocalContext)
        TheQuery = "Select * From Item StartPosition 1 MaxResults 1"
        ' Only this second query is executed, so an Item named Test must exist.
        TheQuery = "Select * From Item Where Name='Test'  MaxResults 1"
        qboItem = svcItem.ExecuteIdsQuery(TheQuery).FirstOrDefault()
        If qboItem Is Nothing Then
            pOutReason = "Bill line item not found Test"
            Return Retb
        End If
        mypos = 3

        Lines = New List(Of Line)
        line = New Line()
        SalesLineItemDetail = New ItemBasedExpenseLineDetail()
        pos = 0

        ' The amount 100 equals Qty 4 times the unit price 25 set below.
        line.Amount = 100D
        line.AmountSpecified = True
        line.Description = "line 1"

        line.DetailType = LineDetailTypeEnum.ItemBasedExpenseLineDetail
        line.DetailTypeSpecified = True


        SalesLineItemDetail.Qty = 4
        SalesLineItemDetail.QtySpecified = True
        SalesLineItemDetail.ItemRef = New ReferenceType() With {
            .name = qboItem.Name, .Value = qboItem.Id
            }
        ' ItemElementName tells the SDK that AnyIntuitObject holds the unit price rather than
        ' another choice.
        SalesLineItemDetail.AnyIntuitObject = 25D
        SalesLineItemDetail.ItemElementName = ItemChoiceType.UnitPrice
        SalesLineItemDetail.TaxCodeRef = New ReferenceType() With {
            .Value = "TAX"
        }

        line.AnyIntuitObject = SalesLineItemDetail

        Lines.Add(line)
        pBill.Line = Lines.ToArray()


        Try ' Into
            'Call the Add method on the DataService object and pass the Bill object
            Dim respBill As Bill = TheLocalDataService.Add(Of Bill)(pBill)
            ' A non-Nothing response counts as success, and Retb stays True through ExitFunction.
            Retb = (respBill IsNot Nothing)
            If Retb Then
                CommonStubNew.WhereAt = "Bill created OK "
                GoTo ExitFunction
            End If
            pOutReason = "Bill could not be created "

        Catch ex As Exception
            pOutReason = "AB API Bill Add Sub=" & ex.Message & vbNewLine

            Dim myIdsException As IdsException = TryCast(ex.InnerException, IdsException)
            If myIdsException IsNot Nothing AndAlso myIdsException.InnerExceptions IsNot Nothing AndAlso myIdsException.InnerExceptions.Count > 0 Then
                pOutReason &= vbNewLine & myIdsException.Message & vbNewLine & myIdsException.InnerExceptions(0).Detail
            End If

            Return Retb

        End Try ' Into

' Every jump here returns the current Retb, which is still False unless the Add succeeded.
ExitFunction:
        Return Retb


    End Function
End Class
