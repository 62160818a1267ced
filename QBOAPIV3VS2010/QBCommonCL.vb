' Holds the state of QBCommonCL that its other partial files read and write. This includes string
' and numeric constants for transaction types, item logical-type codes, error numbers and
' tax-payment markers. It also includes public instance fields for the current Intuit IPP data
' objects being queried, added, modified or returned, with the arrays, index counters and
' Collections kept beside them. No non-constant field has an initializer, so each new QBCommonCL
' starts with Nothing, 0, False or a default date in all of them, and arrays, Lists and
' Collections must be created before use. Any member may overwrite any field, as VendorModSub does
' with City, State, PostalCode and VendorMod, so routines sharing a field see each other's values
' unless they reset it first.
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Exception

Partial Public Class QBCommonCL
    ''' <summary>
    ''' The String and Double forms of cost and cost amount are independent fields; assigning one
    ''' never updates the other.
    ''' </summary>
    Public CostStr As String
    Public CostDbl As Double
    Public CostAmtStr As String
    Public CostAmtDbl As Double
    Public DoingTrns As String

#Region "ServiceContext_App_Vars"

    ''' <summary>
    ''' Tested by the error handlers of VendorAddSub, VendorModSub and EmployeeAddSub. When True,
    ''' they execute Stop and, unless changed in the debugger, rerun the failing statement. It is
    ''' False until something sets it.
    ''' </summary>
    Public MyTesting As Boolean
    Public EditRun As Boolean
    Public IsOpeningQB As Boolean
    Public BadVer As Boolean

#End Region

#Region "COMMON"
    ''' <summary>
    ''' Private, so unlike the surrounding public members it can be referenced only from code inside
    ''' QBCommonCL's partial files.
    ''' </summary>
    Private Const QBAccntSepChr As String = "·"

#Region "qba"
    Public ShipMethodNdx As Integer
    ''' <summary>
    ''' Arrays declared without bounds, here and throughout the class, are Nothing until ReDim or an
    ''' assignment creates them. Reading an element before that raises NullReferenceException.
    ''' </summary>
    Public ShipMethodNamesAR() As String

    ''' <summary>
    ''' Short, so it holds at most 32,767. With VB's default overflow checking, incrementing past
    ''' that raises an OverflowException instead of wrapping.
    ''' </summary>
    Public PaymentMethodNdx As Short
    Public PaymentMethodNamesAR() As String

#End Region


    ''' <summary>
    ''' In the IPP SDK a DataService is constructed from a ServiceContext, so theContext has to be
    ''' set before TheDataService can be built from it.
    ''' </summary>
    Public theContext As Intuit.Ipp.Core.ServiceContext
    Public TheDataService As DataService

    Public TheRestProfile As RestProfile

    Public _IppRealmOAuthProfile As IppRealmOAuthProfile

#Region "set_config_vars"
    Public QBEdition As Object
    Public qbVerMajor As Short
    Public qbVerMinor As Short
    ''' <summary>
    ''' Fixed at compile time, unlike qbVerMajor and qbVerMinor, which are ordinary fields that stay
    ''' 0 until assigned.
    ''' </summary>
    Public Const ThisQBVerMajor As Short = 11
    Public Const ThisQBVerMinor As Short = 0
    Public Const CountryMaxQBMax As Short = 8
    Public Const qbVerMyMajor As Short = 11
    Public Const qbVerMyMinor As Short = 0

    Public bCanDoCC As Boolean

    Public qbXMLMaxVerMajor As Short
    Public qbXMLMaxVerMinor As Short
    
#End Region

#Region "TimeTrackingRecords"
    ''' <summary>
    ''' Typed as the SDK's TimeActivity, while the TimeTracking constant below is the mixed-case
    ''' string "TimeTracking".
    ''' </summary>
    Public TimeTrackingRet As TimeActivity

#End Region
#Region "CommonUsedConstants"
    Public Const AutoApplyTrue As String = "TRUE"
    Public Const AutoApplyFalse As String = "False"
    Public Const AutoApplyByTxnId As String = "BYTXNID"
    Public IsInventorySitesSupported As Boolean

    ''' <summary>
    ''' Transaction-type tags held as strings. Several differ from a plain upper-case name:
    ''' PurchaseOrder is "PURCHORD", StatementCharges is singular, and TimeTracking is mixed case.
    ''' Comparisons should therefore use these constants, not retyped literals.
    ''' </summary>
    Public Const Invoice As String = "INVOICE"
    Public Const Payment As String = "PAYMENT"
    Public Const CashSale As String = "CASH SALE"
    Public Const CreditMemo As String = "CREDIT MEMO"
    Public Const GeneralJournal As String = "GENERAL JOURNAL"
    Public Const SalesReceipt As String = "SALES RECEIPT"
    Public Const StatementCharges As String = "STATEMENT CHARGE"
    Public Const Estimate As String = "ESTIMATE"
    Public Const PurchaseOrder As String = "PURCHORD"
    Public Const CreditCard As String = "CREDIT CARD" 'old, not used by QBO
    Public Const BillPMT As String = "BILLPMT" 'old QBD, now QBO uses BillPayment
    Public Const SalesOrder As String = "SALES ORDER"
    Public Const Check As String = "CHECK"
    Public Const Deposit As String = "DEPOSIT"
    Public Const BillPaymentCheck As String = "BILLPAYMENTCHECK"
    ''' <summary>
    ''' BillPayment's value is a prefix of BillPaymentCheck's, so a starts-with test against
    ''' "BILLPAYMENT" matches both; only an exact comparison tells them apart.
    ''' </summary>
    Public Const BillPayment As String = "BILLPAYMENT"
    Public Const TimeTracking As String = "TimeTracking"
    Public Const Bill As String = "BILL"
    ''' <summary>
    ''' Written without the space that CreditCard's "CREDIT CARD" has, so a prefix test on
    ''' CreditCard matches neither "CREDITCARDCHARGE" nor "CREDITCARDCREDIT".
    ''' </summary>
    Public Const CreditCardCharge As String = "CREDITCARDCHARGE"
    Public Const CreditCardCredit As String = "CREDITCARDCREDIT"
#End Region

#Region "VendorCredit"
    ''' <summary>
    ''' One slot of each kind per instance: a second added, queried or returned VendorCredit
    ''' replaces the object stored here by the previous one.
    ''' </summary>
    Public VendorCreditAdd As VendorCredit
    Public VendorCreditQuery As VendorCredit
    Public VendorCreditRet As VendorCredit
    Public VendorCreditRetList As List(Of VendorCredit)
    Public VendorCreditCollection As Collection
    Public VendorCreditAnsPtrsAR() As Short  'Array
    Public VendorCreditAnsPtr As Short
#Region "Caches"
    ''' <summary>
    ''' String arrays sharing one Integer pointer. Reference numbers, dates and amounts are all held
    ''' as text, so an amount must be converted before arithmetic.
    ''' </summary>
    Public VendorCreditCachePtr As Integer
    Public VendorCreditCacheRefNoAR() As String
    Public VendorCreditCacheDateAR() As String
    Public VendorCreditCacheTxnNOAR() As String
    Public VendorCreditCacheNameAR() As String
    Public VendorCreditCacheListIDAR() As String
    Public VendorCreditCacheAmtAR() As String
#End Region
#End Region

#Region "Vehicle"
    ''' <summary>
    ''' VehicleIsActiveBolAR is Boolean, so every element a ReDim creates starts False until set.
    ''' </summary>
    Public VehicleAR() As String
    Public VehicleDescAR() As String
    Public VehicleListIDAR() As String
    Public VehicleEditSequenceAR() As String
    Public VehicleIsActiveBolAR() As Boolean
    Public VehicleNdx As Integer

#End Region


#Region "Bill_Payment"
    Public BillPaymentCheckAdd As BillPaymentCheck

    Public BillPaymentCheckRet As BillPaymentCheck
    Public BillPaymentCheckRetList As List(Of BillPaymentCheck)
    Public BillPaymentCheckQuery As BillPaymentCheck
    Public BillPaymentCreditCardAdd As BillPaymentCreditCard

#End Region


    ''' <summary>
    ''' Ends with a backslash, so a subkey name can be appended directly. QBOEKeyInstallIDCon and
    ''' QBOEKeyConnTktCon are plain names with no path separator.
    ''' </summary>
    Public Const QBOEKeyCon As String = "Software\Intuit\QBOEQBXMLRP\"
    Public Const QBOEKeyInstallIDCon As String = "InstallationID"
    Public Const QBOEKeyConnTktCon As String = "ConnTkt"
    Public sRepPgmNamesAR() As String
    Public iRepNdxAR() As Integer
    Public iRepMax As Integer
    '
    Public iRepFDate As Integer
    Public iRepFAmount As Integer
    Public iRepFType As Integer
    Public iRepFRefNo As Integer
    Public iRepFOpenBal As Integer
    Public iRepFQty As Integer
    Public iRepPFCofSales As Integer
    Public iRepFAvgPrice As Integer

    ''' <summary>
    ''' QBOpenTime is a Date and holds DateTime.MinValue until assigned; QBOpenTimer is a separate
    ''' Double.
    ''' </summary>
    Public QBOpenTimer As Double
    Public QBOpenTime As Date

#Region "_OtherAR"

    ''' <summary>
    ''' VendorAddSub, VendorModSub and EmployeeAddSub each declare a parameter named TaxCode, which
    ''' hides this field inside those methods. Code there that names TaxCode reads the parameter,
    ''' not this field.
    ''' </summary>
    Public TaxCode As String
    Public TaxNonCode As String
    Public UseCustTaxCode As String
    Public UseThisTaxItem As String
    Public UseCustTaxItem As String

    Public TaxNamesAR() As String
    Public TaxNamesNdx As Integer
    Public TaxNameTypeAR() As ItemTypeEnum
    ''' <summary>
    ''' A Short like the other size fields here, such as NameMaxLen, ItemMaxLen and ClassNameMaxLen,
    ''' and 0 until assigned.
    ''' </summary>
    Public QBMaxAddrLines As Short
    Public TaxCodeCollection As Collection

    Public Memo As String
    Public ThisOtherNameRet As String

    Public OtherNameQuery As String
    ''' <summary>
    ''' Query, return, add and modify slots for OtherName, each holding one object at a time.
    ''' OtherNameRetList must be created with New before items are added.
    ''' </summary>
    Public OtherNameRet As OtherName
    Public OtherNameRetList As List(Of OtherName)
    Public OtherNameCollection As Collection
    Public OtherNameAdd As OtherName
    Public OtherNameMod As OtherName

    Public OtherNameNm As String
    ''' <summary>
    ''' Long, a 64-bit counter, unlike CustModCnt further down, which is an Integer.
    ''' </summary>
    Public OtherNameModCnt As Long
    ''' <summary>
    ''' Separate from bIsOrigCustNm below and from EntityQuerySub's pIsOrigCustNm parameter; setting
    ''' one does not affect the others.
    ''' </summary>
    Public bIsOrigOtherNameNm As Boolean

    Public OtherNameTaxCode As String
    Public OtherNameTaxItem As String

#End Region

#Region "From_Item"
    Public UPC As String
    Public MPN As String
    Public ASin As String
    Public ISBN As String
    Public ProductTaxCode As String
#End Region

#Region "Currency_Info"
    ''' <summary>
    ''' Name, code and index are kept separately for the vendor, customer and input sides. The three
    ''' groups are independent fields, not linked to each other.
    ''' </summary>
    Public CurrencyNameVendor As String
    Public CurrencyNameCustomer As String
    Public CurrencyNameInput As String

    Public CurrencyCodeInput As String
    Public CurrencyCodeCustomer As String
    Public CurrencyCodeVendor As String

    Public CurrencyCustomerNdx As Short
    Public CurrencyInputNdx As Short
    Public CurrencyVendorNdx As Short

    ''' <summary>
    ''' A Double that is 0 until assigned. Dividing by it then yields Infinity or NaN rather than
    ''' raising an error, and multiplying by it yields 0.
    ''' </summary>
    Public CurrencyXRateInputDbl As Double

    Public CurrencyHomeName As String
    Public CurrencyHomeCode As String
    Public CurrencyHomeNdx As Short
    Public CurrencyHomeFormat As String
    Public CurrencyHomeDecDigits As Short
    ''' <summary>
    ''' The digit count and the pattern agree at two places: Format(12.5, CurrencyPurchaseFormat)
    ''' gives "12.50", and Math.Round(12.345, CurrencyPurchaseDecDigits) gives 12.34 under the
    ''' default banker's rounding.
    ''' </summary>
    Public Const CurrencyPurchaseDecDigits As Short = 2
    Public Const CurrencyPurchaseFormat As String = "0.00"



    Public RepCustPriceLvlFndAR() As String
    Public RepCustPriceLvlRepAR() As String
    Public RepCustPriceLvlNdx As Integer
    Public RepAccntIncomeFndAR() As String
    Public RepAccntIncomeAR() As String
    Public RepAccntIncomeNdx As Integer
    Public RepPaymentStatusFndAR() As String
    Public RepPaymentStatusAR() As String
    Public RepPaymentStatusNdx As Integer


    Public CurrencyQuery As Currency
    Public CurrencyRet As Currency
    Public CurrencyRetList As List(Of Currency)

    ''' <summary>
    ''' Currency attributes sit in separate arrays of different types (String, Short, Double). The
    ''' entries at one index describe one currency only if every array is filled in the same order.
    ''' </summary>
    Public CurrencyNameAR() As String
    Public CurrencyCodeAR() As String
    Public CurrencyNdx As Short
    Public CurrencyDecPlacesIntAR() As Short
    Public CurrencySymbolAR() As String
    Public CurrencyThousandSepAR() As String
    Public CurrencySysmbolPosAR() As Short
    Public CurrencyXRateAR() As Double

    Public CurrencyDecSepAR() As String
    Public ThisCurrencyNdx As Short
    Public CurrencyCollection As Collection
#End Region

#Region "JournalEntry"

    Public ORJournalLineList As JournalEntryLineDetail
    Public JournalEntryCollection As Collection
    Public JournalEntryLinesCollection As Collection

    Public JournalEntryQuery As JournalEntry
    Public JournalEntryRet As JournalEntry
    Public JournalEntryRetList As List(Of JournalEntry)
    Public JournalCreditLine As JournalEntryLineDetail
    Public JournalDebitLine As JournalEntryLineDetail
#End Region

#Region "Company"

    Public bQBOthersNotSupported As Boolean
    ''' <summary>
    ''' QBOtherNNInd ("--Other") is a prefix of each of the four bracketed markers, so InStr or
    ''' StartsWith with it matches all of them. An exact comparison is needed to tell "--Other1--"
    ''' from "--Other--".
    ''' </summary>
    Public Const QBOtherNNInd As String = "--Other"
    Public Const QBOtherInd As String = "--Other--"
    Public Const QBOther1Ind As String = "--Other1--"
    Public Const QBOther2Ind As String = "--Other2--"
    Public Const QBOther3Ind As String = "--Other3--"
    Public CompanyRet As Company
    Public CompanyRetList As List(Of Company)

#End Region


#Region "ItemConstants"
    Public bIterationNotSupported As Boolean
    Public ItemOtherChargeRetList As List(Of Item)

    Public ItemHandlingListID As String
    Public ItemDonationsListID As String
    Public ItemDiscountListID As String
    Public ItemFeesListID As String
    Public ItemShippingListID As String
    Public ItemShippingDesc As String
    Public ItemShippingOrObj As Object
    Public ItemShippingObj As Object
    Public ItemShippingOrType As ItemTypeEnum
    Public ItemOtherListID As String
    Public ItemOtherDesc As String
    Public ItemOtherOrObj As Object
    Public ItemOtherObj As Object
    Public ItemOtherOrType As ItemTypeEnum

    Public ItemOtherItemXPtr As Integer
    Public ItemHandlingItemXPtr As Integer
    Public ItemDonationsItemXPtr As Integer
    Public ItemDiscountItemXPtr As Integer
    Public ItemShippingItemXPtr As Integer
    Public ItemFeesItemXPtr As Integer

#End Region

#Region "3 QBStr_Collections"
    Public PORespMsgSetCollection As Collection
    Public POInvoiceMsgSetCollection As Collection
    Public BillRespMsgSetCollection As Collection
    Public BillInvoiceMsgSetCollection As Collection
#End Region

#Region "Report_Return_Array"
    'form QBORpts, QBOLineRpt, QBOAging, dynamic Hierarchy, QBOReport, Qualifier(s)
    Public ReportDataAR As String(,)
    Public ReportTitleAR() As String
    Public ReportColDescAR() As String

    ''' <summary>
    ''' RepDataAR, like ReportDataAR above, is two-dimensional. ReDim Preserve can change only its
    ''' last dimension, so the dimension that must grow while keeping data has to be the last one.
    ''' </summary>
    Public RepDataAR As String(,)
    Public RepTitleAR() As String
    Public RepTotalAR() As String

#End Region

#Region "Vars_Set_as_QB_Cmpy_Open"

    Public QBCompanyFileNameCurr As String
    Public QBCompanyFileNameCurrTLG As String
    Public IncludeRetElNOTSupported As Boolean
    Public bQBLineDEsNotSupported As Boolean

    'Still_In_Test__Around_00050801
    Public IncludeRetElementsNOTSupported As Boolean

#Region "GetRemoved"
    Public HostResponse As Object
    Public SupportedVersions As Object
#End Region

#End Region

#Region "Many_Used"
    ''' <summary>
    ''' Returned amounts are kept as text here and as Double below. The tax total's text field is
    ''' sQBRetTxnTaxTotal, while the Double named for the tax total is TaxTotRetFromQBDbl.
    ''' </summary>
    Public Tax2RetFromQBStr As String
    Public sQBRetTxnTaxTotal As String
    Public AmtRetFromQBStr As String
    Public Tax1RetFromQBStr As String
    Public SubTotRetFromQBStr As String
#End Region

#Region "Lets_point_to_the_arrays"
    Public Tax2RetFromQBDbl As Double
    Public TaxTotRetFromQBDbl As Double
    Public AmtRetFromQBDbl As Double
    Public Tax1RetFromQBDbl As Double
    Public SubTotRetFromQBDbl As Double

    Public PreferencesRet As Preferences
    Public CustomerNewName As String
    Public TheCustomerListID As String
    Public UseCustomerTerms As String
    Public UseCustomerType As String
    Public qbMaj As Short
    Public qbMin As Short
    Public QBCompFile As String
    Public Doing As String

#End Region


#Region "Common_vars"

#Region "CustomerClass"
    Public ClassNameMaxLen As Short
    Public ReqMinLen As Short 'ListCreate()
    Public QBMaxAddrLen As Short
    Public DocNumWithPrefix As String
    Public UseDocNum As String
    Public UseDocNumPrefix As String
    Public iDocNumMaxLen As Short
    Public bTaxIsGroup As Boolean
#End Region

#End Region

    Public Const InstallQBFC As Boolean = True

#Region "Err_Vars"
    ''' <summary>
    ''' Err.Number is an Integer, so these Short constants and the Int32 ones below compare against
    ''' it directly.
    ''' </summary>
    Public Const ErrActiveXNotInstalled As Short = 429
    Public Const ErrFunctionNotSupported438 As Short = 438
    Public Const qbErrNotInVer As Int32 = -2147220725
    ''' <summary>
    ''' Three pairs share a value: qbErrCommErr with QBErrCouldNotAsIs, qbErrNotUp with
    ''' qbErrNotStarted, and qbErrOELoginFailed with qbErrOEUnexceptedTag. In a Select Case on
    ''' Err.Number, only the first Case naming either member of a pair is reached.
    ''' </summary>
    Public Const qbErrCommErr As Int32 = -2147220477
    Public Const QBErrCouldNotAsIs As Int32 = -2147220477
    Public Const qbErrStringTooLong As Int32 = -2147220732
    Public Const qbErrQBOEConnNotInstalled As Int32 = -2147220728
    Public Const qbErrNotAuth As Int32 = -2147220460
    Public Const qbErrNotAuth2 As Int32 = -2147220454
    Public Const qbErrNotOpen As Int32 = -2147220457
    Public Const qbErrNotUp As Int32 = -2147220458
    Public Const qbErrNotStarted As Int32 = -2147220458 'If the QuickBooks is not open or initialized by the integration.
    Public Const qbErrNeedsConnector As Int32 = -2147220433
    Public Const qbErrNotUp2 As Int32 = -2147220472
    Public Const qbErrWrongVer As Int32 = -2147220445
    Public Const qbErrOELoginFailed As Int32 = -2147220735
    Public Const qbErrOEUnexceptedTag As Int32 = -2147220735
#End Region

#Region "EN_Addr"
    Public Country As String
#End Region

#Region "Err_Vars"
    ''' <summary>
    ''' A second Err_Vars region. None of these values repeats one from the first region, so each
    ''' can be tested on its own.
    ''' </summary>
    Public Const qbErrIgnore As Short = 530
    Public Const qbErrNotSupported As Short = 1030
    Public Const qbErrOENoConn As Int32 = -2147220448
    Public Const QBErrOETooMany As Short = 540
#End Region

#Region "Names_Parse"

    Public Email As String
    Public DescOrig As String
    ''' <summary>
    ''' VendorModSub resets State, City and PostalCode to empty before its service call, so values
    ''' placed here by another routine do not survive a vendor modify.
    ''' </summary>
    Public State As String
    Public City As String
    Public PostalCode As String
    Public Class_Renamed As String
    Public ShipMethod As String
    Public PhoneNo As String
    Public PhoneNo2 As String
    Public nxtPhoneNo As String
    Public nxtPhoneNo2 As String

    Public UseClassListIDNotUsed As String
    Public UseClass As String
    Public LineClass As String

#End Region

#Region "RegistryConstants"
    Public RegistryConnTkt As String
    Public RegistryAppLogin As String
    Public RegistryAppID As String
    Public RegistryInstallationID As String
    Public Const cAppLoginOld As String = "YOUR_APP_LOGIN"
    Public Const cAppIDOld As String = "YOUR_APP_ID"
    Public Const cAppLogin As String = "YOUR_APP_LOGIN"
    Public Const cAppID As String = "YOUR_APP_ID"
    Public Const cAppNameOldCon As String = "LorveTorShoppingCartIntegratorOE"

#End Region

    ''' <summary>
    ''' Typed As Object, so members called on these are resolved by late binding at run time, and a
    ''' misnamed member fails only when the line runs.
    ''' </summary>
    Public ENConnection As Object
    Public qbTicket As Object
    Public qbPost As Object
    Public TrnsAddObj As Object


#Region "Taxes"

    Public HowPaySalesTax As Object
    Public PaySalesTax As Short 'can only be set once per company file
    Public DefaultNonTaxableSalesTaxCode As String
    Public DefaultItemSalesTax As String
    Public DefaultTaxableSalesTaxCode As String
    Public ZeroSalesTaxName As String
    Public ZeroSalesTaxListID As String

    ''' <summary>
    ''' Three distinct negative markers, so each can be told apart from the others and from any zero
    ''' or positive PaySalesTax value.
    ''' </summary>
    Public Const PaySalesTaxDontKnowCon As Short = -33
    Public Const PaySalesTaxDontKnow2Con As Short = -22
    Public Const PaySalesTaxNone As Short = -11
    Public IsNotUsingCustomerTaxCode As Boolean  'customers are taxable by default
    Public IsNotUsingVendorTaxCode As Boolean 'vendors are taxable by default
    Public IsNotUsingAmountsIncludeTax As Boolean

#End Region
#Region "more_globals"
#Region "Class_Name"
    Public ClassCollection As Collection
    Public ClassName As String
    ''' <summary>
    ''' Class is a VB keyword, so the SDK's Class type has to be written in brackets as [Class].
    ''' </summary>
    Public ClassQuery As [Class]
    Public ClassRetList As List(Of [Class])
    Public ClassRet As [Class]
    Public ClassAdd As [Class]

#End Region

#Region "SalesTax_Code"
    'query return
    Public SalesTaxCodeQuery As TaxCode
    Public SalesTaxCodeRet As TaxCode
    Public SalesTaxCodeRetList As List(Of TaxCode)
    Public SalesTaxCodeCollection As Collection
    Public SalesTaxCodesAR() As String
    Public SalesTaxCodeIsTaxableAR() As Boolean
    Public SalesTaxCodeName As String
    Public upItemTaxCode As String
    Public sTaxNdx As Short
    ''' <summary>
    ''' A two-dimensional Double array, unlike the one-dimensional SalesTaxCodesAR and
    ''' SalesTaxCodeIsTaxableAR beside it.
    ''' </summary>
    Public SalesTaxCodesRateDblAR(,) As Double

#End Region

#Region "SalesRep"
    Public SalesRepNamesAR() As String
    Public SalesRepInitialsAR() As String
    Public SalesRepNdx As Short
    Public SalesRepCollection As Collection
    Public Rep As String 'current to set, or edit only, no save, no create
    Public SalesRepQuery As SalesRep
    Public SalesRepMod As SalesRep

    Public SalesRepRetList As List(Of SalesRep)
    Public SalesRepRet As SalesRep
#End Region
#Region "PayMeth"
    ''' <summary>
    ''' Object-typed arrays, separate from the typed PaymentMethod fields below. Their elements are
    ''' late-bound and may hold any type.
    ''' </summary>
    Public PaymethMethodCollection As Collection
    Public PayMethAR() As Object
    Public PayMethListIDAR() As Object
    Public PayMNdx As Short
    Public PayMethEditSequenceAR() As Object
#End Region
#Region "PaymentMethod"
    Public PaymentMethodCollection As Collection
    Public PaymentMethodQuery As PaymentMethod
    Public PaymentMethodAdd As PaymentMethod

    Public PaymentMethodRetList As List(Of PaymentMethod)
    Public PaymentMethodRet As PaymentMethod
#End Region
#End Region

#Region "Transaction_Used"
    Public TransactionCollection As Collection
    Public InvoiceLineAdd As SalesItemLineDetail
    ''' <summary>
    ''' List and Collection fields here and elsewhere in the class are Nothing until a New instance
    ''' is assigned; calling Add before that raises NullReferenceException.
    ''' </summary>
    Public LineAR As List(Of Line)
    Public ReceivePaymentLineAdd As PaymentLineDetail

#End Region


    Public orInvoiceLineAdd As SalesItemLineDetail


    Public InvoiceCollection As Collection
    Public InvoiceLineCollection As Collection


    Public InvoiceRetList As List(Of Invoice)


    Public ExpenseLineAR As List(Of Line)

    Public EstimateCollection As Collection
    Public EstimateAdd As Estimate

#Region "EstimateLine_Common"
    Public EstimateLineAdd As SalesItemLineDetail
    Public EstimateLineRetList As List(Of SalesItemLineDetail)

    Public EstimateLineRet As SalesItemLineDetail
    Public EstimateLineGroupRet As Object
    Public orEstimateLineAdd As SalesItemLineDetail
    Public EstimateLineGroupAdd As Object
#End Region

    Public EstimateQuery As Estimate
    Public EstimateRetList As List(Of Estimate)
    Public EstimateRet As Estimate
    Public EstimateMod As Estimate

#Region "SalesOrderTrnsType"
    Public SalesOrderCollection As Collection
    Public SalesOrderAdd As SalesOrder
    Public SalesOrderLineAdd As SalesItemLineDetail
    Public SalesOrderLineRet As SalesItemLineDetail
    Public SalesOrderRet As SalesOrder
    Public SalesOrderRetList As List(Of SalesOrder)


    Public SalesOrderLineGroupAdd As Object
    Public SalesOrderMod As Line
    Public orSalesOrderLineMod As Line
    Public SalesOrderQuery As SalesOrder
    Public SalesOrderLineGroupRet As Object

#End Region

#Region "SalesReceiptTrnsType"
    Public SalesReceiptCollection As Collection
    Public SalesReceiptAdd As SalesReceipt
    Public SalesReceiptLineAdd As SalesItemLineDetail

    Public SalesReceiptLineRet As Line
    Public SalesReceiptRet As SalesReceipt
    Public SalesReceiptRetList As List(Of SalesReceipt)

    Public SalesReceiptLineGroupAdd As Object
    Public orSalesReceiptLineAdd As Line
    Public OrSalesReceiptLineRet As Line
#End Region


    Public SalesReceiptLineCollection As Collection
    Public SalesReceiptQuery As SalesReceipt
    Public SalesReceiptLineGroupRet As Object

    Public SalesReceiptMod As SalesReceipt

#Region "CreditMemo"
    Public CreditMemoQuery As CreditMemo
    Public CreditMemoRetList As List(Of CreditMemo)
    Public CreditMemoRet As CreditMemo
    Public CreditMemoLineRet As SalesItemLineDetail
    Public CreditMemoLineRetList As List(Of SalesItemLineDetail)
    Public CreditMemoLineCollection As Collection
    Public CreditMemoCollection As Collection
    Public CreditMemoAppliedCollection As Collection
    Public CreditMemoAdd As CreditMemo

    Public CreditMemoMod As CreditMemo
    Public orCreditMemoLineAdd As Line
    Public CreditMemoLineAdd As Line

#End Region

    Public CreditMemoLinesAR As List(Of Line)
    Public CreditMemoLineGroupAdd As Object

    Public CustomerQuery As Customer
    Public CustomerNm As String
    Public RealCustomerNm As String
    Public CustModCnt As Integer

    Public bIsOrigCustNm As Boolean
    Public CustTaxCode As String
    Public CustTaxItem As String
    Public EmployeeQuery As Employee
    Public EmployeeRetList As List(Of Employee)



    Public CustomerTypeAdd As CustomerType
    Public CustomerTypeQuery As CustomerType
    Public CustomerTypeRetList As List(Of CustomerType)
    Public CustomerTypeRet As CustomerType
    Public CustomerTypeCollection As Collection
    Public VendorTypeAdd As VendorType
    Public VendorTypeQuery As VendorType
    Public VendorTypeRetList As List(Of VendorType)
    Public VendorTypeRet As VendorType
    Public VendorTypeCollection As Collection

    Public ReceivePaymentRet As Payment
    Public ReceivePaymentRetList As List(Of Payment)
    Public ReceivePaymentQuery As Payment
    Public ReceivePaymentAdd As Payment
    Public ReceivePaymentMod As Payment
    Public TxnLineDetail As Object
    Public ReceivePaymentCollection As Collection
    Public SetCredit As Object
    Public POVendorsAR() As String
    Public ThisPOVendorNdx As Short
    Public POVNdx As Short
    Public ThisPONdx As Short
    ''' <summary>
    ''' VendorModSub assigns a new Vendor to VendorMod, with Id and SyncToken set, each time its id
    ''' and edit-sequence checks pass.
    ''' </summary>
    Public VendorAdd As Vendor
    Public VendorMod As Vendor
    Public VendorQuery As Vendor


    ''' <summary>
    ''' VendorModSub passes this field to QBAPIVendorModSub as it stands, without resetting it
    ''' first, so whatever an earlier routine left here goes into that call.
    ''' </summary>
    Public VendorRet As Vendor

    Public VendorRetList As List(Of Vendor)

    Public VendorCollection As Collection
    Public VendorName As String
    ''' <summary>
    ''' A String field named Vendor, sharing its name with the SDK's Vendor type that VendorAdd and
    ''' the other vendor object fields use.
    ''' </summary>
    Public Vendor As String
    Public VendorNameAR() As String
    Public VendorIDAR() As String
    Public VendorCurrencyNameAR() As String
    Public VendorDateTimeCreatedStrAR() As String
    Public VendorDateTimeModStrAR() As String
    Public VendorConfirmedAR() As Boolean
    ''' <summary>
    ''' Two separate Integer indexes, each starting at 0; changing one leaves the other as it was.
    ''' </summary>
    Public ThisVendorNdx As Integer
    Public VendorNdx As Integer

    Public PurchaseOrderLineCollection As Collection
    Public PurchaseOrderCollection As Collection

    Public ExpenseLineRetList As List(Of AccountBasedExpenseLineDetail)
    Public ExpenseLineRet As AccountBasedExpenseLineDetail

    Public BillAddAR() As Bill

    Public ORItemLineAdd As ItemBasedExpenseLineDetail
    Public ItemLineAdd As ItemBasedExpenseLineDetail
    Public ItemGroupLineAdd As ItemBasedExpenseLineDetail

    Public ShipMethodAdd As ShipMethod
    Public ShipMethodQuery As ShipMethod

    Public ShipMethodRetList As List(Of ShipMethod)
    Public ShipMethodRet As ShipMethod
    Public ShipMethodCollection As Collection

    Public ItemTaxCode As String
    Public UseItemTaxCode As String

    Public ItemInventoryAdd As Item

    Public SalesTaxItemsAR() As String
    Public dSalesTaxItemsRateAR() As Double
    Public SalesTaxNdx As Short
    Public SalesTaxGroupNdx As Short
    Public SalesTaxGroupItemsAR() As String
    Public ItemObj As Item
    Public ItemMaxLen As Short
    Public NameMaxLen As Short

    Public orItemRetList As List(Of Item)
    Public ItemQuery As Item
    Public ORItemRet As Item

#Region "SparseMembers"

    ''' <summary>
    ''' One value each per instance, so storing a new id or edit sequence replaces the previous one
    ''' for every routine that reads it.
    ''' </summary>
    Public TxnLineID As String
    Public TxnId As String
    Public Template As String
    Public EditSequence As String
    Public ListID As String
    Public SalesTxnTxnIDAR() As String
    Public SalesTxnEditSequenceAR() As String


    Public SalesTxnNoAR() As String
    Public SalesTxnAmtAR() As String
    Public SalesTxnNameAR() As String
    Public SalesTxnPaymentTxnIDAR() As String
    Public SalesTxnPaymentEditSequenceAR() As String

    Public SalesTxnPaymentNoAR() As String
    Public SalesTxnPaymentAmtAR() As String
    Public SalesTxnPaymentNameAR() As String

    Public PurchaseTxnTxnIDAR() As String
    Public PurchaseTxnEditSequenceAR() As String
    Public PurchaseTxnNoAR() As String
    Public PurchaseTxnAmtAR() As String
    Public PurchaseTxnNameAR() As String

#End Region


    Public QBMaxVer As Double
    Public QBFCLatestVersion As Double
    Public VersionSupportedAR() As String
    Public EstimateEditSequence As String
    Public EstimateTxnId As String
    Public CustomerListIDfromEstimate As String
    Public CheckQuery As Purchase
    Public CheckRet As Purchase
    Public CheckRetList As List(Of Purchase)
    Public CheckAdd As Purchase
    Public CheckCollection As Collection
    Public EstimateLineCollection As Collection
    Public StatusCode As Integer
    Public StatusMessage As String
    Public StatusSeverity As String
    Public Response As Object
    Public ResponseType As Short
    Public BillQuery As Bill
    Public BillRet As Bill
    Public BillFilter As Bill
    Public BillRetList As List(Of Bill)
    Public BillLineCollection As Collection
    Public BillCollection As Collection
    ''' <summary>
    ''' A field named VendorCredit, typed as the SDK's VendorCredit. VenderCreditRetList, two lines
    ''' down, is a different field from VendorCreditRetList in the VendorCredit region, so each must
    ''' be filled separately.
    ''' </summary>
    Public VendorCredit As VendorCredit
    Public VendorCreditFilter As VendorCredit
    Public VenderCreditRetList As List(Of VendorCredit)
    Public VendorCreditLineCollection As Collection
    Public ExpenseLineAdd As Line
    Public ExpenseLineAddList As List(Of Line)

    Public ItemChangedNdx As Integer
    Public ThisItemChangedNdx As Integer
    Public ItemChangedNamedAR() As String
    Public ItemChangedFNAR() As String
    Public ItemChangedListIDAR() As String
    Public ItemChangedMPNAR() As String
    Public ItemChangedDBIDAR() As String
    ''' <summary>
    ''' Quantities are held as Double, while the ItemChanged ids and names are String arrays.
    ''' </summary>
    Public ItemChangedQtyOnHandAR() As Double
    Public ItemChangedQtyOnPOAR() As Double
    Public ItemChangedQtyOnSOAR() As Double
    Public ItemChangedQtyChangedNotUsedAR() As Double
    Public ItemChangedXPtrAR() As Integer
    Public ItemChangedAlreadyQueriedBolAR() As Boolean

    Public ItemLogicalType As String
    ''' <summary>
    ''' Logical item-type codes. "S" is the first letter of "ST", so a test on the first character
    ''' alone cannot tell shipping from subtotal; compare the whole value.
    ''' </summary>
    Public Const ItemLogicalTypeNormCon As String = ""
    Public Const ItemLogicalTypeShippingCon As String = "S"
    Public Const ItemLogicalTypeOtherCon As String = "O"
    Public Const ItemLogicalTypeTaxCon As String = "T"
    Public Const ItemLogicalTypeFeesCon As String = "F"
    Public Const ItemLogicalTypeDiscCon As String = "D"
    Public Const ItemLogicalTypePaymentCon As String = "P"
    Public Const ItemLogicalTypeSubTotalCon As String = "ST"

    Public ItemName As String
    Public Item As String

    Public ItemTypeStr As String
    Public DBItemType As String
    Public ItemTypeCode As ItemTypeEnum


    Public InvoiceLineGroupAdd As SalesItemLineDetail
    Public ItemGroupLineRet As SalesItemLineDetail

    Public DataExtName As String
    Public DataExtOwnerID As String
    Public DataExtType As Object
    Public DataExtValue As String
    Public EstLineNdx As Short

    Public orEstimateLineRet As SalesItemLineDetail
    Public estNdx As Short
    Public ORItemLineRetList As Item
    Public ORItemLineRet As Item
    Public OrSalesOrderLineRet As SalesItemLineDetail
    Public ResponseList As List(Of Object)

    Public orInvoiceLineMod As SalesItemLineDetail
    Public InvoiceAdd As Invoice
    Public SalesCommonAdd As Object

    Public InvoiceLineRet As SalesItemLineDetail
    Public InvoiceLineGroupRet As SalesItemLineDetail
    Public orInvoiceLineRet As SalesItemLineDetail
    Public InvoiceMod As Invoice

    Public orSalesOrderLineAdd As SalesItemLineDetail



    Public AccountRet As Account
    Public cName As String
    Public Terms As String
    Public InvDate As Object


    Public StandardTermsAdd As Term

    Public TermsCollection As Collection
    Public TermsNamesAR() As String
    Public TermsNdx As Short
    Public TermsQuery As Term
    Public ORTermsRet As Term
    Public ORTermsRetList As List(Of Term)
    Public StandardTermsRet As Term
    Public DateDrivenTermsRet As Term

    Public ItemGrp As String
    Public ItemNo As String
    Public ItemDesc As String
    Public custNm As String
    Public InvNo As Object
    Public ItemTotAmt As Object
    Public InvAmt As Object
    Public pEnding As Object


#Region "Company"

    Public CompanyPhone As String
    Public CompanyLegalProvince As String
    Public CompanyProvince As String
    Public CompanyLegalState As String
    Public CompanyLegalAddr4 As String
    Public CompanyLegalAddr2 As String
    Public CompanyCountry As String
    Public CompanyState As String
    Public CompanyAddr4 As String
    Public CompanyAddr2 As String
    Public CompanyLegalName As String
    Public QBCompanyName As String
    Public CompanyAddr1 As String
    Public CompanyAddr3 As String
    Public CompanyCity As String
    Public CompanyPostalCode As String
    Public CompanyLegalAddr1 As String
    Public CompanyLegalAddr3 As String
    Public CompanyLegalCity As String
    Public CompanyLegalPostalCode As String
    Public CompanyWebSite As String
    Public CompanyEmail As String
    Public CompanyFax As String
    ''' <summary>
    ''' An Object, unlike the String fields for the rest of the company address, so it accepts any
    ''' value and is late-bound.
    ''' </summary>
    Public CompanyLegalCountry As Object
    Public CompanyQuery As Company
#End Region

    Public SalesOrderLineCollection As Collection

    ''' <summary>
    ''' Every RequestMsgSet field has a ResponseMsgSet field with the same suffix, all typed As
    ''' Object. The two fields of a pair are separate, so assigning one leaves the other unchanged.
    ''' </summary>
    Public RequestMsgSetJE As Object
    Public RequestMsgSetBill As Object
    Public RequestMsgSet1 As Object

    Public RequestMsgSetV As Object
    Public RequestMsgSetI As Object
    Public RequestMsgSetD As Object
    Public RequestMsgSetP As Object

    Public RequestMsgSetPurchase As Object
    Public RequestMsgSet As Object
    Public RequestMsgSetC As Object
    Public RequestMsgSetQ As Object
    Public RequestMsgSetE As Object
    Public RequestMsgSetTQ As Object
    Public RequestMsgSetX As Object
    Public RequestMsgSetPO As Object
    Public RequestMsgSetRpt As Object
    Public RequestMsgSetRefund As Object
    Public RequestMsgSetOn As Object
    Public RequestMsgSetTT As Object
    Public RequestMsgSetVM As Object 'Vehicle Mileage
    Public RequestMsgSetCheck As Object
    Public ResponseMsgSetJE As Object
    Public ResponseMsgSetBill As Object
    Public ResponseMsgSet1 As Object
    Public ResponseMsgSetV As Object
    Public ResponseMsgSetI As Object
    Public ResponseMsgSetQ As Object
    Public ResponseMsgSetE As Object
    Public ResponseMsgSet As Object
    Public ResponseMsgSetC As Object
    Public ResponseMsgSetP As Object

    Public ResponseMsgSetPurchase As Object
    Public ResponseMsgSetD As Object
    Public ResponseMsgSetTQ As Object
    Public ResponseMsgSetX As Object
    Public ResponseMsgSetPO As Object
    Public ResponseMsgSetRpt As Object
    Public ResponseMsgSetRefund As Object
    Public ResponseMsgSetOn As Object
    Public ResponseMsgSetTT As Object
    Public ResponseMsgSetVM As Object
    Public ResponseMsgSetCheck As Object

    Public RequestMsgSetTrm As Object
    Public ResponseMsgSetTrm As Object

    Public RequestMsgSetAR() As Object
    Public ResponseMsgSetAR() As Object
    Public InvoiceAddAR() As Invoice

    Public ORInvoiceAddLineAR() As SalesItemLineDetail
    Public InvoiceLineAddAR() As SalesItemLineDetail
    Public InvoiceLineGroupAddAR() As Object

    Public QBSessionManager As Object
    Public InvoiceQuery As Invoice
    Public InvoiceFilter As Invoice
    Public InvoiceRet As Invoice
    Public rsList As List(Of Object)
    Public QBOpened As Boolean
    Public Vers As Object

#End Region

End Class
