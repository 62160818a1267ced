' Drives QBCommonCL and the Shared QBAPIV3Cl add, modify and query methods against a company kept
' in a temporary folder. The constructor points IPP_STANDIN_STORE at that folder, opens a realm
' through QBAPIHouseKeeper and hands the context and data service to q, which the instance methods
' then use. Most tests seed records directly with q.TheDataService.Add, call one query with a
' single filter and assert that exactly the expected records come back. Library calls report
' failure through a False result plus pOutReason, and the asserts pass that text on as their
' failure message.
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.QueryFilter

' The library's list and transaction jobs against the local company stand-in, each test in a new store and realm.
Public Class CompanyStandInTests
    ''' <summary>
    ''' xUnit builds a new class instance for each test, so each test gets its own q and runs the
    ''' constructor again.
    ''' </summary>
    Private ReadOnly q As New QBCommonCL()
    ''' <summary>
    ''' The "N" format gives 32 hex digits with no hyphens, which makes the folder name unique per
    ''' instance and safe in a path.
    ''' </summary>
    Private ReadOnly storeFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), "qbo-tests-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        ' This is set before QBAPIHouseKeeper runs. The duplicate-customer test later finds the
        ' saved customer by reading the files in this folder.
        Environment.SetEnvironmentVariable("IPP_STANDIN_STORE", storeFolder)
        ' Random.Next's upper bound is exclusive, so the four-digit suffix runs from 1000 to 9998.
        Dim profile As New IIFImporterQBO.IppRealmOAuthProfile With {.realmId = "4620816365" & New Random().Next(1000, 9999), .accessToken = "token", .accessSecret = "secret"}
        Dim ctx As ServiceContext = Nothing, ds As DataService = Nothing, reason As String = ""
        ' QBAPIHouseKeeper fills ctx and ds through its ByRef arguments. On failure, reason
        ' becomes the assert message.
        Assert.True(QBAPIV3Cl.QBAPIHouseKeeper("", "", "", "", "", ctx, ds, True, profile, reason), reason)
        ' The q methods read theContext and TheDataService from here, so both must be set together
        ' with QBOpened before any test calls them.
        q.theContext = ctx : q.TheDataService = ds : q.QBOpened = True
    End Sub

    <Fact>
    Public Sub CustomerAdd_IsFoundByQuery_AndASecondAddReportsTheDuplicate()
        Dim reason As String = "", listId As String = "", outName As String = ""
        Assert.True(q.CustomerAddSub("Smith Co", pOutReason:=reason), reason)
        Assert.True(q.CustomerQuerySub("Smith Co", pOutListID:=listId, pOutName:=outName, pOutReason:=reason), reason)
        Assert.Equal("Smith Co", outName)
        Assert.NotEqual("", listId)

        ' The second add of the same name must return False with a reason containing "Duplicate",
        ' not create a second record.
        Assert.False(q.CustomerAddSub("Smith Co", pOutReason:=reason))
        Assert.Contains("Duplicate", reason)
        ' Confirms the add was written to disk: at least one file in the store folder contains the
        ' customer name.
        Assert.True(IO.Directory.GetFiles(storeFolder).Any(Function(f) IO.File.ReadAllText(f).Contains("Smith Co")))
    End Sub

    <Fact>
    Public Sub InvoiceWithLines_IsStoredWithItsTotal()
        Dim reason As String = "", customer As String = "Smith Co", custId As String = ""
        Dim inv As Invoice = Nothing, lines As New List(Of Line)
        Assert.True(q.CustomerAddSub(customer, pOutReason:=reason), reason)
        Assert.True(q.AccountAddSub("Service Income", AccountTypeEnum.Income, pOutReason:=reason), reason)
        Assert.True(q.ItemServiceAddSub("Consulting", "Consulting work", "100", "Service Income", pOutReason:=reason), reason)

        ' InvoiceAddSub hands the built invoice back through pOutAddObj. The test itself sends it
        ' with TheDataService.Add once the lines are attached.
        Assert.True(q.InvoiceAddSub(customer, pDate:="09/30/2014", pRefNo:="1001", pOutAddObj:=inv, pOutInListID:=custId, pDoTax:=False, pOutReason:=reason), reason)
        ' Each line is appended to the lines list passed in, not to the invoice.
        Assert.True(q.InvoiceLineAddSub(customer, lines, pItem:="Consulting", pQty:="2", pPrice:="100", pDesc:="Work", pDoTax:=False, pOutReason:=reason), reason)
        ' The list must be copied into the invoice's Line array before Add, or the invoice is sent
        ' without lines.
        inv.Line = lines.ToArray()
        q.TheDataService.Add(inv)

        Dim found As List(Of Invoice) = Nothing
        Assert.True(q.InvoiceQuerySub(pName:=customer, pRefNo:="1001", pOutInvoiceRetList:=found, pOutReason:=reason), reason)
        ' Expected total is quantity 2 times price 100, which gives 200.
        Assert.Equal(200D, Assert.Single(found).TotalAmt)
    End Sub

    <Fact>
    Public Sub CustomerMod_WithAStaleEditSequence_IsRefused()
        Dim reason As String = "", listId As String = ""
        Assert.True(q.CustomerAddSub("Smith Co", pOutReason:=reason), reason)
        Assert.True(q.CustomerQuerySub("Smith Co", pOutListID:=listId, pOutReason:=reason), reason)

        ' A freshly added customer has SyncToken "0", so the token "7" does not match. The change
        ' is refused with a reason containing "Stale", while "0" on the next line is accepted.
        Assert.False(q.CustomerModSub(listId, "7", pName:="Smith Co", pNotes:="late", pOutReason:=reason))
        Assert.Contains("Stale", reason)
        Assert.True(q.CustomerModSub(listId, "0", pName:="Smith Co", pNotes:="on time", pOutReason:=reason), reason)
    End Sub

    <Fact>
    Public Sub CreditMemoQuery_ByDatesDocNumberOrOpenState_ReturnsOnlyTheOpenMemo()
        Dim reason As String = "", custId As String = "", col As Collection = Nothing
        Assert.True(q.CustomerAddSub("Smith Co", pOutReason:=reason), reason)
        Assert.True(q.CustomerQuerySub("Smith Co", pOutListID:=custId, pOutReason:=reason), reason)
        Dim jonesId As String = q.TheDataService.Add(New Customer With {.DisplayName = "Jones LLC"}).Id
        ' Creates "CM-25" for the first customer and "CM-0", with a zero amount, for the second.
        ' Only the first has a remaining balance.
        For Each amount As Decimal In {25D, 0D}
            q.TheDataService.Add(New CreditMemo With {.DocNumber = "CM-" & amount, .CustomerRef = New ReferenceType With {.Value = If(amount = 0D, jonesId, custId)}, .TxnDate = #7/1/2024#, .TxnDateSpecified = True,
                .Line = {New Line With {.Amount = amount, .AmountSpecified = True, .DetailType = LineDetailTypeEnum.DescriptionOnly, .DetailTypeSpecified = True}}})
        Next

        Assert.True(q.CreditMemoQuerySub(pFromTxnDate:="06/01/2024", pOpenedStr:="N", pDoCollection:=True, pCol:=col, pOutReason:=reason), reason)
        ' Balance reads as 25 even though only the line amount was set on the memo.
        Assert.Equal(25D, DirectCast(Assert.Single(col.Cast(Of Object)()), CreditMemo).Balance)
        Assert.True(q.CreditMemoQuerySub(pRefNo:="CM-25", pOpenedStr:="N", pDoCollection:=True, pCol:=col, pOutReason:=reason), reason)
        Assert.Equal(25D, DirectCast(Assert.Single(col.Cast(Of Object)()), CreditMemo).Balance)
        Assert.True(q.CreditMemoQuerySub(pOpenedStr:="N", pDoCollection:=True, pCol:=col, pOutReason:=reason), reason)
        Assert.Equal("CM-25", DirectCast(Assert.Single(col.Cast(Of Object)()), CreditMemo).DocNumber)
        ' This date uses yyyy-MM-dd while the other filters use MM/dd/yyyy; both are accepted.
        ' Yesterday as the lower bound includes both memos added today, and only the open one
        ' survives.
        Assert.True(q.CreditMemoQuerySub(pFromModDate:=Date.Today.AddDays(-1).ToString("yyyy-MM-dd"), pOpenedStr:="N", pDoCollection:=True, pCol:=col, pOutReason:=reason), reason)
        Assert.Equal("CM-25", DirectCast(Assert.Single(col.Cast(Of Object)()), CreditMemo).DocNumber)
        ' A name-only query with no open-state filter still returns just CM-25, since CM-0 belongs
        ' to the other customer.
        Assert.True(q.CreditMemoQuerySub("Smith Co", pDoCollection:=True, pCol:=col, pOutReason:=reason), reason)
        Assert.Equal("CM-25", DirectCast(Assert.Single(col.Cast(Of Object)()), CreditMemo).DocNumber)
    End Sub

    <Fact>
    Public Sub VendorCreditQuery_ByDocNumberOrUnpaid_FindsTheCredit()
        Dim reason As String = "", col As Collection = Nothing
        Dim vendorId As String = q.TheDataService.Add(New Vendor With {.DisplayName = "Acme Supply"}).Id
        For Each amount As Decimal In {25D, 0D}
            ' The zero credit "VC-0" is given no VendorRef, so the name query can only match
            ' "VC-25". The unpaid filter excludes "VC-0" because nothing is owed on it.
            q.TheDataService.Add(New VendorCredit With {.DocNumber = "VC-" & amount, .VendorRef = If(amount = 0D, Nothing, New ReferenceType With {.Value = vendorId}), .Line = {New Line With {.Amount = amount, .AmountSpecified = True, .DetailType = LineDetailTypeEnum.DescriptionOnly, .DetailTypeSpecified = True}}})
        Next

        Assert.True(q.VendorCreditQuerySub(pRefNo:="VC-25", pDoCollection:=True, pCol:=col, pOutReason:=reason), reason)
        Assert.Equal(25D, DirectCast(Assert.Single(col.Cast(Of Object)()), VendorCredit).Balance)
        Assert.True(q.VendorCreditQuerySub(pPaidStatus:=QBCommonCL.enPaidStatus.psNotPaidOnly, pDoCollection:=True, pCol:=col, pOutReason:=reason), reason)
        Assert.Equal("VC-25", DirectCast(Assert.Single(col.Cast(Of Object)()), VendorCredit).DocNumber)
        Assert.True(q.VendorCreditQuerySub("Acme Supply", pDoCollection:=True, pCol:=col, pOutReason:=reason), reason)
        Assert.Equal("VC-25", DirectCast(Assert.Single(col.Cast(Of Object)()), VendorCredit).DocNumber)
    End Sub

    <Fact>
    Public Sub JournalEntryAdd_WithADepartmentName_CarriesTheDepartmentRef()
        Dim reason As String = "", deptId As String = ""
        Dim je As JournalEntry = Nothing, lines As List(Of Line) = Nothing
        ' The department is created first so that JournalEntryAddSub can resolve the name "East"
        ' to this id on the new entry.
        Assert.True(QBAPIV3Cl.QBAPIDepartmentAddSub("East", pOutID:=deptId, pOutReason:=reason), reason)
        ' je and lines come back through the ByRef arguments, and later line calls append to that
        ' lines list.
        Assert.True(q.JournalEntryAddSub(je, "07/31/2024", lines, pDepartment:="East", pOutReason:=reason), reason)
        Assert.Equal(deptId, je.DepartmentRef?.Value)
    End Sub

    <Fact>
    Public Sub JournalEntryQuery_ByNameOrByIdList_ReturnsOnlyThoseEntries()
        Dim reason As String = "", found As List(Of JournalEntry) = Nothing, ids As New List(Of String)
        Assert.True(q.CustomerAddSub("Smith Co", pOutReason:=reason), reason)
        Assert.True(q.AccountAddSub("Rent", AccountTypeEnum.Expense, pOutReason:=reason), reason)
        Assert.True(q.AccountAddSub("Checking", AccountTypeEnum.Bank, pOutReason:=reason), reason)
        ' Builds two balanced entries, +300 to Rent and -300 to Checking. The Rent line carries a
        ' name only on the second entry, so the name query must return that entry and skip the
        ' first.
        For Each name As String In {"", "Smith Co"}
            Dim je As JournalEntry = Nothing, lines As List(Of Line) = Nothing
            Assert.True(q.JournalEntryAddSub(je, "07/31/2024", lines, pOutReason:=reason), reason)
            Assert.True(q.JournalEntryLineAddSub("300", lines, "Rent", "", pName:=name, pJournalEntryAdd:=je, pOutReason:=reason), reason)
            Assert.True(q.JournalEntryLineAddSub("-300", lines, "Checking", "", pJournalEntryAdd:=je, pOutReason:=reason), reason)
            je.Line = lines.ToArray()
            ' Add returns the stored entry, whose Id is kept so the id-list query can be checked
            ' against it.
            ids.Add(q.TheDataService.Add(je).Id)
        Next

        Assert.True(q.JournalEntryQuerySub("Smith Co", pOutJournalEntryRetList:=found, pOutReason:=reason), reason)
        Assert.Equal(ids(1), Assert.Single(found).Id)
        Assert.True(q.JournalEntryQuerySub(pTxnIDAR:={ids(0)}, pOutJournalEntryRetList:=found, pOutReason:=reason), reason)
        Assert.Equal(ids(0), Assert.Single(found).Id)
    End Sub

    <Fact>
    Public Sub TimeActivityAdd_WithoutClassOrDepartment_SendsNoEmptyReferences()
        Dim reason As String = "", added As TimeActivity = Nothing
        q.TheDataService.Add(New Employee With {.DisplayName = "Ann Lee"})
        Assert.True(q.AccountAddSub("Service Income", AccountTypeEnum.Income, pOutReason:=reason), reason)
        Assert.True(q.ItemServiceAddSub("Consulting", "Consulting work", "100", "Service Income", pOutReason:=reason), reason)

        ' Class and department are passed as Nothing. The returned activity must then leave
        ' ClassRef and DepartmentRef as Nothing rather than empty references.
        Assert.True(QBAPIV3Cl.QBAPIdTimeActivityAddSub(#7/1/2024#, Nothing, Nothing, 2, 0, pRatePerHr:="50", pEmployee:="Ann Lee", pItem:="Consulting", pOutRetObj:=added, pOutReason:=reason), reason)
        Assert.Null(added.ClassRef)
        Assert.Null(added.DepartmentRef)
    End Sub

    <Fact>
    Public Sub BillQuery_ByVendorNameDateOrIdListOnly_ReturnsThoseBills()
        Dim reason As String = "", vendorIds As New List(Of String), billIds As New List(Of String)
        For Each name As String In {"Acme Supply", "Brown Tools"}
            vendorIds.Add(q.TheDataService.Add(New Vendor With {.DisplayName = name}).Id)
            ' AddMonths runs after the vendor id is added, so Count is 1 then 2. That dates the
            ' first bill July 1 and the second August 1, 2024.
            billIds.Add(q.TheDataService.Add(New Bill With {.VendorRef = New ReferenceType With {.Value = vendorIds.Last()}, .TxnDate = #6/1/2024#.AddMonths(vendorIds.Count), .TxnDateSpecified = True}).Id)
        Next

        Assert.Equal(vendorIds(1), Assert.Single(QBAPIV3Cl.QBAPIBillQuerySub(pName:="Brown Tools", pOutReason:=reason)).VendorRef.Value)
        Assert.Equal(vendorIds(1), Assert.Single(QBAPIV3Cl.QBAPIBillQuerySubOld(pName:="Brown Tools", pOutReason:=reason)).VendorRef.Value)
        ' A from-date of 08/01/2024 is inclusive. It keeps only the August 1 bill and drops the
        ' July one.
        Assert.Equal(vendorIds(1), Assert.Single(QBAPIV3Cl.QBAPIBillQuerySubOld(pTxnDateFrom:="08/01/2024", pOutReason:=reason)).VendorRef.Value)
        ' Assert.Equal compares the sequences in order, so the id-list query must return both
        ' bills in the order they were added.
        Assert.Equal(billIds, QBAPIV3Cl.QBAPIBillQuerySub(pIDAR:=billIds.ToArray(), pOutReason:=reason).Select(Function(b) b.Id))
    End Sub

    <Fact>
    Public Sub GetTaxRateNameFromId_LoadsTheRatesAndFindsTheRateById()
        Dim rateId As String = q.TheDataService.Add(New TaxRate With {.Name = "County Tax", .Active = True, .RateValue = 2.5D}).Id
        ' Clearing the Shared cache makes GetTaxRateNameFromId load the rates from the service
        ' again. The expected result is the rate's name in upper case.
        QBAPIV3Cl.TaxRateNmAR = Nothing
        Assert.Equal("COUNTY TAX", New QBAPIV3Cl().GetTaxRateNameFromId(rateId))
    End Sub

    <Fact>
    Public Sub RefundReceiptQuery_ByCustomerNameOrDateOnly_ReturnsOnlyThoseReceipts()
        Dim reason As String = "", customerIds As New List(Of String)
        For Each name As String In {"Smith Co", "Jones Co"}
            customerIds.Add(q.TheDataService.Add(New Customer With {.DisplayName = name}).Id)
            ' As with the bills, the receipts are dated July 1 and August 1. A to-date of
            ' 07/15/2024 therefore keeps only the first customer's receipt.
            q.TheDataService.Add(New RefundReceipt With {.CustomerRef = New ReferenceType With {.Value = customerIds.Last()}, .TxnDate = #6/1/2024#.AddMonths(customerIds.Count), .TxnDateSpecified = True})
        Next

        Assert.Equal(customerIds(1), Assert.Single(QBAPIV3Cl.QBAPIRefundReceiptQuerySub(pName:="Jones Co", pOutReason:=reason)).CustomerRef.Value)
        Assert.Equal(customerIds(0), Assert.Single(QBAPIV3Cl.QBAPIRefundReceiptQuerySub(pTxnDateTo:="07/15/2024", pOutReason:=reason)).CustomerRef.Value)
    End Sub

    <Fact>
    Public Sub InvoiceAndPaymentQuery_ByModifiedDateOnly_FilterOnTheLastUpdate()
        ' The records get today's date as their last-update time when added. A range of today to
        ' today finds them, and a range ending yesterday finds nothing.
        Dim reason As String = "", today As String = Date.Today.ToString("MM/dd/yyyy"), yesterday As String = Date.Today.AddDays(-1).ToString("MM/dd/yyyy")
        Dim custId As String = q.TheDataService.Add(New Customer With {.DisplayName = "Smith Co"}).Id
        q.TheDataService.Add(New Invoice With {.CustomerRef = New ReferenceType With {.Value = custId}})
        q.TheDataService.Add(New Payment With {.CustomerRef = New ReferenceType With {.Value = custId}, .TotalAmt = 5D, .TotalAmtSpecified = True})

        Assert.Single(QBAPIV3Cl.QBAPIInvoiceQuerySub(pModDateFrom:=today, pModDateTo:=today, pOutReason:=reason))
        Assert.Empty(QBAPIV3Cl.QBAPIInvoiceQuerySub(pModDateTo:=yesterday, pOutReason:=reason))
        Assert.True(q.ReceivePaymentQuerySub(pFromModDate:=today, pToModDate:=today, pOutReason:=reason), reason)
        ' ReceivePaymentQuerySub returns False when no payment matches, rather than True with an
        ' empty result.
        Assert.False(q.ReceivePaymentQuerySub(pFromModDate:=yesterday, pToModDate:=yesterday, pOutReason:=reason))
    End Sub

    <Fact>
    Public Sub InvoiceAndPaymentQuery_ByCustomerNameOrIdListOnly_ReturnOnlyThose()
        Dim reason As String = "", customerIds As New List(Of String), invoiceIds As New List(Of String)
        For Each name As String In {"Smith Co", "Jones Co"}
            customerIds.Add(q.TheDataService.Add(New Customer With {.DisplayName = name}).Id)
            invoiceIds.Add(q.TheDataService.Add(New Invoice With {.CustomerRef = New ReferenceType With {.Value = customerIds.Last()}}).Id)
        Next
        ' The payment goes only to the first customer, so a payment query by the second customer's
        ' name must come back empty.
        q.TheDataService.Add(New Payment With {.CustomerRef = New ReferenceType With {.Value = customerIds(0)}, .TotalAmt = 5D, .TotalAmtSpecified = True})

        Assert.Equal(customerIds(1), Assert.Single(QBAPIV3Cl.QBAPIInvoiceQuerySub(pName:="Jones Co", pOutReason:=reason)).CustomerRef.Value)
        Assert.Equal(invoiceIds(0), Assert.Single(QBAPIV3Cl.QBAPIInvoiceQuerySub(pIDAR:={invoiceIds(0)}, pOutReason:=reason)).Id)
        Assert.Single(QBAPIV3Cl.QBAPIPaymentQuerySub(pName:="Smith Co", pOutReason:=reason))
        Assert.Empty(QBAPIV3Cl.QBAPIPaymentQuerySub(pName:="Jones Co", pOutReason:=reason))
    End Sub

    <Fact>
    Public Sub BillPaymentByCheck_WithAPayeeAddress_IsBuiltWithIt_ButNotForAnUnknownVendor()
        ' addr(16) declares 17 slots, indexes 0 to 16. As the assert below shows, index 0 becomes
        ' PayeeAddr.Line1 and index 13 becomes City.
        Dim reason As String = "", bp As BillPayment = Nothing, addr(16) As String
        addr(0) = "12 Main St" : addr(13) = "Springfield"
        Assert.True(QBAPIV3Cl.QBAPIBillPaymentAddSub(bp, BillPaymentTypeEnum.Check, "80", "Acme Supply", "1", "Checking", "2", "Accounts Payable", "3", pAddrAR:=addr, pOutReason:=reason), reason)
        Dim check As BillPaymentCheck = DirectCast(bp.AnyIntuitObject, BillPaymentCheck)
        Assert.Equal({"12 Main St", "Springfield"}, {check.PayeeAddr.Line1, check.PayeeAddr.City})

        ' An unknown vendor makes the call return False before any payment is built. The reason
        ' starts with "Vendor not found" followed by the name.
        Assert.False(QBAPIV3Cl.QBAPIBillPaymentAddSub(Nothing, BillPaymentTypeEnum.Check, "80", "Nobody Inc", "", "Checking", "2", "Accounts Payable", "3", pOutReason:=reason))
        Assert.StartsWith("Vendor not found Nobody Inc", reason)
    End Sub

    <Fact>
    Public Sub ItemQueries_ByIdListModifiedDateOrNamePart_ReturnOnlyThoseItems()
        Dim reason As String = "", ids As New List(Of String), count As Integer, col As New Collection
        Dim tomorrow As String = Date.Today.AddDays(1).ToString("MM/dd/yyyy"), today As String = Date.Today.ToString("MM/dd/yyyy")
        For Each name As String In {"Consulting", "Design", "Cleanup"}
            ids.Add(q.TheDataService.Add(New Item With {.Name = name, .Type = ItemTypeEnum.Service, .TypeSpecified = True}).Id)
        Next

        Assert.True(q.ItemQuerySub(pListIDAR:={ids(0), ids(2)}, pOutCnt:=count, pOutReason:=reason), reason)
        Assert.Equal(2, count)
        Assert.True(q.ItemQuerySub(pFromModDate:=today, pToModDate:=today, pOutCnt:=count, pOutReason:=reason), reason)
        Assert.Equal(3, count)
        ' The Boolean result is not checked here, only that the count drops to 0 for a from-date
        ' of tomorrow.
        q.ItemQuerySub(pFromModDate:=tomorrow, pOutCnt:=count, pOutReason:=reason)
        Assert.Equal(0, count)
        ' "Consulting" and "Cleanup" start with "C", but only "Cleanup" also ends with "up", so
        ' the count is 1.
        Assert.True(q.ItemQuerySub(pNameStartsWith:="C", pNameEndsWith:="up", pOutCnt:=count, pOutObj:=Nothing, pOutReason:=reason), reason)
        Assert.Equal(1, count)

        Assert.True(q.ItemServiceQuerySub("Design", pCol:=col, pOutReason:=reason), reason)
        ' Both calls share col, yet it ends with the single "Design" item. The id-list query by
        ' inventory type still returns this service item.
        Assert.True(q.ItemInventoryQuerySub(pListIDAR:=New String() {ids(1)}, pCol:=col, pOutReason:=reason), reason)
        Assert.Equal("Design", DirectCast(Assert.Single(col.Cast(Of Object)()), Item).Name)
        Assert.True(q.ItemSubTotalQuerySub(pListIDAR:=New String() {ids(2)}, pCol:=col, pOutReason:=reason), reason)
        Assert.Equal("Cleanup", DirectCast(Assert.Single(col.Cast(Of Object)()), Item).Name)
        ' Unlike the employee query, this returns True and leaves col empty when nothing matches.
        Assert.True(q.ItemSubTotalQuerySub(pFromModDate:=tomorrow, pCol:=col, pOutReason:=reason), reason)
        Assert.Empty(col)
    End Sub

    <Fact>
    Public Sub EmployeeQuery_ByModifiedDate_ReturnsOnlyThoseModifiedInTheRange()
        Dim reason As String = "", col As New Collection
        q.TheDataService.Add(New Employee With {.DisplayName = "Ann Lee"})

        Assert.True(q.EmployeeQuerySub(pFromModDate:=Date.Today.AddDays(-1).ToString("MM/dd/yyyy"), pToModDate:=Date.Today.ToString("MM/dd/yyyy"), pCol:=col, pOutReason:=reason), reason)
        Assert.Single(col)
        ' With a from-date of tomorrow, nothing matches and the employee query returns False.
        Assert.False(q.EmployeeQuerySub(pFromModDate:=Date.Today.AddDays(1).ToString("MM/dd/yyyy"), pCol:=col, pOutReason:=reason))
    End Sub

    <Fact>
    Public Sub GetItemRetFromOrType_UpdatingAnItem_WritesTheGivenSlot()
        ' Each delegate calls one of the three GetItemRetFromOrType variants. It passes the add
        ' flag together with its negation and a slot index, so that every variant runs the same
        ' checks.
        Dim copies As New List(Of Func(Of Item, Boolean, Integer, Item)) From {
            Function(i, add, ndx) q.aQB.GetItemRetFromOrType(i, add, Not add, ndx),
            Function(i, add, ndx) q.aQB.GetItemRetFromOrType1(i, add, Not add, ndx),
            Function(i, add, ndx) q.aQB.GetItemRetFromOrType2(i, add, Not add, ndx)}
        ' The bounds check runs before ItemXndx is read as the first free slot.
        QBAPIV3Cl.CheckItemXBounds()
        For Each getItemRet In copies
            Dim slot As Integer = QBAPIV3Cl.ItemXndx
            Dim items As New List(Of Item)
            For Each name As String In {"Consulting", "Design"}
                items.Add(New Item With {.Name = name, .FullyQualifiedName = name, .Type = ItemTypeEnum.Service, .Id = CStr(items.Count + 1), .SyncToken = "0", .MetaData = New ModificationMetaData})
                ' Each add fills the next slot, so the two items land in slot and slot + 1.
                getItemRet(items.Last(), True, 0)
            Next

            items(0).SyncToken = "1"
            ' Updating the first item at its own slot writes token "1" there and leaves slot + 1
            ' at "0". The next assert shows that nothing is appended at the next free slot.
            getItemRet(items(0), False, slot)
            Assert.Equal({"1", "Design", "0"}, {QBAPIV3Cl.ItemXSyncTokenAR(slot), QBAPIV3Cl.ItemXNameAR(slot + 1), QBAPIV3Cl.ItemXSyncTokenAR(slot + 1)})
            Assert.NotEqual("1", QBAPIV3Cl.ItemXSyncTokenAR(QBAPIV3Cl.ItemXndx))
        Next
    End Sub

    <Fact>
    Public Sub AccountQuery_ByNameOrType_ReturnsThatAccountsIdAndSyncToken()
        Dim reason As String = "", listId As String = "", editSeq As String = ""
        Assert.True(q.AccountAddSub("Service Income", AccountTypeEnum.Income, pOutReason:=reason), reason)
        Assert.True(q.AccountQuerySub(pName:="Service Income", pOutListID:=listId, pOutEditSequence:=editSeq, pOutReason:=reason), reason)
        Assert.NotEqual("", listId)
        ' A new account reports "0" as its edit sequence, the same starting value the
        ' customer-modify test relies on.
        Assert.Equal("0", editSeq)

        Dim bankId As String = ""
        Assert.True(q.AccountAddSub("Checking", AccountTypeEnum.Bank, pOutListID:=bankId, pOutReason:=reason), reason)
        ' pType takes the account type as text. With one bank account present, the returned id
        ' must be that account's id.
        Assert.True(q.AccountQuerySub(pType:="Bank", pOutListID:=listId, pOutReason:=reason), reason)
        Assert.Equal(bankId, listId)
    End Sub

    <Fact>
    Public Sub ItemInventoryMod_StoresThePassedDescriptionAndPrice()
        Dim reason As String = "", id As String = "", sync As String = ""
        Assert.True(q.AccountAddSub("Sales", AccountTypeEnum.Income, pOutReason:=reason), reason)
        Assert.True(q.AccountAddSub("Cost of Goods Sold", AccountTypeEnum.CostofGoodsSold, pOutReason:=reason), reason)
        Assert.True(q.AccountAddSub("Inventory Asset", AccountTypeEnum.OtherCurrentAsset, pOutReason:=reason), reason)
        Assert.True(q.ItemInventoryAddSub("Widget", "", "Old", "", "5", "Sales", "", "Cost of Goods Sold", "", "Inventory Asset", pQty:="3", pOutId:=id, pOutSyncToken:=sync, pOutReason:=reason), reason)

        Assert.True(q.ItemInventoryModSub(id, sync, "Widget", "", "New", "7.5", "Sales", "Cost of Goods Sold", "Inventory Asset", pOutReason:=reason), reason)
        ' The item is read directly through QueryService so that the check does not depend on the
        ' library's own item query.
        Dim found As Item = New QueryService(Of Item)(q.theContext).ExecuteIdsQuery("Select * From Item Where Id = '" & id & "'").Single()
        Assert.Equal("New", found.Description)
        Assert.Equal(7.5D, found.UnitPrice)
        ' The modify call does not change quantity on hand, so the 3 given at creation must
        ' survive the update.
        Assert.Equal(3D, found.QtyOnHand)
    End Sub

    <Fact>
    Public Sub TermsQuery_ByListId_ReturnsOnlyThatTerm()
        Dim reason As String = "", firstId As String = "", secondId As String = "", outId As String = "", col As New Collection
        Assert.True(q.TermsAddSub("Net 15", pOutListID:=firstId, pOutReason:=reason), reason)
        Assert.True(q.TermsAddSub("Net 30", pOutListID:=secondId, pOutReason:=reason), reason)

        ' Filtering by list id returns only the second term and echoes its id in pOutListId.
        Assert.True(q.TermsQuerySub(col, pListID:=secondId, pOutListId:=outId, pOutReason:=reason), reason)
        Assert.Equal("Net 30", DirectCast(Assert.Single(col.Cast(Of Object)()), Term).Name)
        Assert.Equal(secondId, outId)
    End Sub
End Class
