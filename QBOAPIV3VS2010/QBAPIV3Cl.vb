' Holds process-wide shared state for a QuickBooks Online client built on the Intuit IPP
' data-service library. For list kinds such as terms, accounts, customers, vendors, items, tax
' codes and tax rates, it declares parallel arrays, next-slot counters, selected-index fields and
' Collections of returned objects. Because the members are Shared, all callers use the same caches
' and the same DataService. GetTaxCodeNdx and GetTaxRateNdx map a name, or for tax codes an Id, to
' an index in those arrays, and GetTaxCodeNdx can query QuickBooks on a miss and append the
' result. QBAPITermsAddSub builds a Term and adds it through the shared DataService.
Imports System.Object
Imports System.Web
Imports System.Net ' for networkcredential which is in system.net
Imports System.Web.HttpUtility
Imports System.Web.HttpServerUtility

Imports Intuit.Ipp.Data
Imports Intuit.Ipp.LinqExtender ' Need to Add Ref for LINQExtender in project
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.Security ' Need to Add Ref in project
Imports Intuit.Ipp.DataService

Partial Public Class QBAPIV3Cl

    ''' <summary>
    ''' Array fields declared without a size stay Nothing until something allocates them, which is
    ''' why the lookups below test for Nothing first: Array.IndexOf raises an ArgumentNullException
    ''' when it is handed a Nothing array.
    ''' </summary>
    Public Shared CustFldAR() As String

    Public Shared CustFld4CustAR() As String = Nothing
    Public Shared CustFld4CustQBONameAR() As String = Nothing ' this is the QuickBooks sees in UI
    Public Shared CustFld4CustInUseAR() As Boolean = Nothing

    Public Shared cfNdx As Short
    Public Shared cf4Cndx As Short

    Public Shared cf4Indx As Short
    Public Shared CustFldUserAR() As String
    Public Shared CustFld4ItemsAR() As String 'QBO API REST



    Public Shared QBCountry As String = ""

    Public Shared TxnLineID As String
    Public Shared TxnId As String
    Public Shared Template As String
    Public Shared EditSequence As String
    Public Shared ListID As String

    Public Shared PriceStr As String
    Public Shared QtyStr As String
    Public Shared PoNum As String
    Public Shared Contact As String
    Public Shared AmtStr As String
    Public Shared SoNum As String
    Public Shared CostStr As String
    Public Shared CostDbl As Double
    Public Shared CostAmtStr As String
    Public Shared CostAmtDbl As Double

    Public Shared QtyDBL As Double
    Public Shared QtyReservedDbl As Double

    Public Shared PriceDbl As Double

    Public Shared LineAmtStr As String
    Public Shared LineAmtDbl As Double

    ''' <summary>
    ''' 438 is the Visual Basic runtime error number for an object that doesn't support a property
    ''' or method, so this constant can be compared directly with Err.Number.
    ''' </summary>
    Public Const ErrFunctionNotSupported438 As Short = 438

    Public Const qbErrNotInVer As Integer = -2147220725

    ''' <summary>
    ''' thisItemNdxAlreadyDoneCon has the identical value, so a comparison against either constant
    ''' is true for the same result.
    ''' </summary>
    Public Const ListLookedUpAndFailedCon As Integer = -9992999 ' send back err message instead of throw error to caller
    Public Const thisItemNdxAlreadyDoneCon As Integer = -9992999
    ' assume fn true means existing is returned and the listid is set to FileFoundNow.TxnID.GetValue. ndx makes mods faster but needed to fully setup object for properties for mods
    ' so if caller enters a valid ndx and need objEn set he must trap the error and use ndx to find objEn in collection

    Public SupQtyTypesAR As ItemTypeEnum()

    Public Shared ItemName As String
    Public Shared Item As String
    Public Shared ItemTypeStr As String
    Public Shared ItemObj As Item ' Input from QuickBooks


    Public Shared AccountRet As Account = Nothing

    Public Shared Desc As String = ""

    Public Shared OAuthProfileFn As String = ""
    Public Shared OAuthProfileFFn As String = ""

    Public Shared MyTesting As Boolean
    Public Shared ThisIsAWebApp As Boolean

    Dim lblMsgText As String

    Public Shared DoingQBOE As Boolean = True
    Public Shared ThePreferences As Preferences = Nothing ' backoffice - quickbooks


    ''' <summary>
    ''' These start as Nothing and are shared by every caller. QBAPITermsAddSub calls
    ''' TheDataService.Add without a check, so TheDataService must be assigned first; otherwise the
    ''' call raises a null reference error that lands in its ERH handler and is reported as a
    ''' failure.
    ''' </summary>
    Public Shared theContext As ServiceContext = Nothing
    Public Shared TheDataService As DataService = Nothing
    Public Shared TheRestProfile As RestProfile = Nothing


    Public Shared _ippRealmOAuthProfile As IppRealmOAuthProfile = Nothing
    Public Shared _IppOauthDeEncrytedRealmProfileStr As String = ""


    Public Shared TheRealmID As String = ""

    Public Shared accessToken As String = ""
    Public Shared accessTokenSecret As String = ""
    Public Shared consumerKey As String = ""
    Public Shared consumerSecret As String = ""

    Public Shared TheCyberKey As String = ""
    Public Shared TheConsumerKey As String = ""
    Public Shared TheConsumerSecret As String = ""
    Public Shared TheApplicationToken As String = ""

    Public Const DeliverMethodEmailCon As String = "Email"
    Public Const DeliverMethodPrintCon As String = "Print"
    Public Const DeliverMethodNoneCon As String = "None"

    Public Shared TermNdx As Integer
    Public Shared TermNameAR() As String
    Public Shared TermDaysAR() As String ' yes should be number but have some java pages defined in vb that need days to be string
    ' next 4 string added in R4B
    Public Shared TermIDAR() As String ' listid value for above
    Public Shared TermSyncTokenAR() As String
    Public Shared TermTypeStrAR() As String
    Public Shared TermConfirmedAR() As Boolean


    ''' <summary>
    ''' Selected-index fields start below zero, the same range the lookups here return for a miss
    ''' (GetTaxCodeNdx gives -1 or -34), so a negative value is never a valid array position.
    ''' </summary>
    Public Shared ThisTermNdx As Integer = -33
    Public Shared TermCollection As Collection = Nothing
    Public Shared TermListOf As List(Of Term)
    Public Const QBOGetLimit As String = "1000"

    Public BillPaymentCollection As Collection


    Const QBAccntSepChr As String = "·"


    Public Shared AccountsListOf As List(Of Account)
    Public Shared AccountFNAR() As String ' full names with delimiters sorted ascending first (for deep sort) 
    Public Shared AccountNameAR() As String ' just account names
    Public Shared AccountNumAR() As String ' just account numbers
    Public Shared AccountDescAR() As String ' just account description
    Public Shared AccountIDAR() As String
    Public Shared AccountSyncTokenAR() As String
    Public Shared AccountTypeStrAR() As String
    Public Shared AccountSubTypeStrAR() As String
    Public Shared AccountARsAR() As String
    Public Shared AccountAPsAR() As String
    Public Shared AccountBanksAR() As String
    Public Shared AccountCreditCardsAR() As String

    Public AccountSubTypeAR() As String

    Public Shared AccountTypeAR() As AccountTypeEnum ' added R4B

    Public Shared AccountNdx As Integer
    Public Shared AccountAPsNdx As Integer
    Public Shared AccountARsNdx As Integer
    Public Shared AccountBanksNdx As Integer
    Public Shared AccountCreditCardsNdx As Integer

    Public Shared ThisAccntNdx As Integer

    Public Shared AccountCollection As Collection


    Public Shared ClassCollection As Collection
    Public Shared ClassListOf As List(Of [Class])
    Public Shared ClassNameAR() As String 'for option buttons  as of R4B is full name {parent}{followed by dash}{class}
    Public Shared ClassFNAR() As String
    Public Shared ClassIDAR() As String
    Public Shared ClassSyncTokenAR() As String
    Public Shared ClassConfirmedAR() As Boolean
    Public Shared ClassNdx As Integer
    Public Shared ThisClassNdx As Integer

    Public Shared PaymentMethodCollection As Collection
    Public Shared PaymentMethodListOf As List(Of PaymentMethod)
    Public Shared PaymentMethodNameAR() As String 'for option buttons  
    Public Shared PaymentMethodFNAR() As String
    Public Shared PaymentMethodIDAR() As String
    Public Shared PaymentMethodSyncTokenAR() As String
    Public Shared PaymentMethodConfirmedAR() As Boolean
    Public Shared PaymentMethodNdx As Integer
    Public Shared ThisPaymentMethodNdx As Integer


    Public Shared CustomerNameAR() As String 'this the mayor which in R4 can be full name for jobs
    Public Shared CustomerFNAR() As String
    Public Shared CustomerIDAR() As String
    Public Shared CustomerSyncTokenAR() As String

    Public Shared CustomerCustomFldValuesAR(,) As String 'as of QBE 3
    Public Shared CustomerCustomFldNamesAR(,) As String 'as of QBE 3
    Public Shared CustomerAccntNoAR() As String 'add's with 106
    ' next  string added in R4C
    Public Shared CustomerExtLinkAR() As String ' don't have array for contact

    Public Shared CustomerEmailAR() As String 'add's with 106
    Public Shared CustomerUserNameAR() As String 'add's with 106
    Public Shared CustomerTaxNameAR() As String 'add's with 106
    Public Shared CustomerTaxCodeAR() As String 'add's with 106
    Public Shared CustomerTaxCodeIdAR() As String 'add's with 106

    Public Shared CustomFldNames4CustomersCboAR() As String 'All users coumn headings
    Public Shared CustomFldValues4CustomersCboAR() As String 'All users coumn headings

    Public Shared CustomFldNames4ItemsCboAR() As String 'All users coumn headings
    Public Shared CustomFldValues4ItemsCboAR() As String 'All users coumn headings


    Public Shared CustomerDateTimeCreatedStrAR() As String
    Public Shared CustomerDateTimeModStrAR() As String

    Public Shared CustomerTermsAR() As String ' day's added R4B
    Public Shared CustomerDeliveryMethodAR() As String 'indicator for jscript how do deliver bill emailr print " etc.

    Public Shared CustomerColPtrRel1AR() As Integer 'added R4B index 1 based in collectoon of parent Rel1Ptr 0 means no column data for NdxStd


    ' have both support cols index 0 based and collections index1 based
    ' so to get ndxstd which is index0 based use ndxstd = 1 basedofdcollection -1 

    Public Shared CustomerCollection As Collection

    Public Shared CustomerConfirmedAR() As Boolean
    Public Shared CustomerTaxableAR() As Boolean
    Public Shared CustomerNdx As Integer
    Public Shared ThisCustomerNdx As Integer

    Public Shared CustomerTypeAR() As Object

    Public Shared CustomerRet As Customer
    Public Shared ThisCustomerRet As Customer
    Public Shared CustomerMod As Customer
    Public Shared CustomerAdd As Customer

    Public Shared CustomerRetList As List(Of Customer)

    Public Cust1ListID As String
    Public Cust1Name As String
    Public Cust1Ndx As Integer = -3
    Public Cust1Ret As Customer
    Public Cust1ListIDAR() As String
    Public Cust1RetAR() As Customer

    Public Shared VendorName As String
    Public Shared Vendor As String
    Public Shared VendorNameAR() As String 'this the mayor which in R4 can be full name for jobs
    Public Shared VendorFNAR() As String
    Public Shared VendorIDAR() As String

    Public Shared VendorSyncTokenAR() As String

    Public Shared VendorCurrencyNameAR() As String
    Public Shared VendorAccntNoAR() As String 'add's with 106
    Public Shared VendorTaxIDAR() As String
    Public Shared VendorDateTimeCreatedStrAR() As String


    Public Shared VendorDateTimeModStrAR() As String
    Public Shared VendorTermsAR() As String ' day's added R4B
    Public Shared VendorTermsIdAR() As String ' day's added R4B

    Public Shared VendorConfirmedAR() As Boolean
    Public Shared ThisVendorNdx As Integer
    Public Shared VendorNdx As Integer
    Public Shared VendorCollection As Collection
    Public Shared DepartmentName As String
    Public Shared DepartmentNameAR() As String
    Public Shared DepartmentFNAR() As String
    Public Shared DepartmentIDAR() As String
    Public Shared DepartmentSyncTokenAR() As String
    Public Shared DepartmentNdx As Integer
    Public Shared DepartmentCollection As Collection
    Public Shared CurrencyName As String
    Public Shared CurrencyNameAR() As String
    Public Shared CurrencyFNAR() As String
    Public Shared CurrencyIDAR() As String
    Public Shared CurrencySyncTokenAR() As String
    Public Shared ThisDepartmentNdx As Integer = -3
    Public Shared ThisCurrencyNdx As Integer = -3

    Public Shared CurrencyNdx As Integer
    Public Shared CurrencyCollection As Collection


    Public Shared EmployeeNameAR() As String 'this the mayor which in R4 can be full name for jobs
    Public Shared EmployeeFNameAR() As String
    Public Shared EmployeeLNameAR() As String
    Public Shared EmployeeMNameAR() As String
    Public Shared EmployeeIDAR() As String
    Public Shared EmployeeSyncTokenAR() As String

    Public Shared EmployeeCollection As Collection
    Public Shared EmployeeNdx As Integer
    Public Shared ThisEmployeeNdx As Integer


    Public Shared ItemOption As String
    Public Shared ItemOptionsAR() As String ' for now for addmod return layout 

    Public Shared ItemXNameAR() As String
    Public Shared ItemXFNAR() As String
    Public Shared ItemXIDAR() As String
    Public Shared ItemXDescAR() As String
    Public Shared ItemXDescPurchAR() As String
    Public Shared ItemXSyncTokenAR() As String
    Public Shared ItemXPriceAR() As String
    Public Shared ItemXCostAR() As String
    Public Shared ItemXTypeStrAR() As String
    Public Shared ItemXTypeCodeAR() As String
    Public Shared ItemXPrefVendorAR() As String
    Public Shared ItemXDBProdIDAR() As String
    Public Shared ItemXTaxCodeAR() As String
    Public Shared ItemXMPNAR() As String
    Public Shared ItemXCustomFldValuesAR(,) As String
    Public Shared ItemXCustomFldNamesAR(,) As String
    Public Shared ItemXUOMAR() As String
    Public Shared ItemXUOMPOAR() As String
    Public Shared ItemXUOMPOEDIAR() As String
    Public Shared ItemXTypeAR() As ItemTypeEnum
    Public Shared ItemXSalesAndPurchaseAR() As Boolean
    Public Shared ItemXConfirmedRecentAR() As Boolean
    Public Shared ItemXIsDupAR() As Boolean
    Public Shared ItemXConfirmedAR() As Boolean
    Public Shared ItemXTaxableAR() As Boolean
    Public Shared ItemXPickQtyDblAR() As String
    Public Shared ItemXQtyOnHandDblAR() As String
    Public Shared ItemXQtyOnOrderDblAR() As String
    Public Shared ItemXQtyOnSalesOrderDblAR() As String
    Public Shared ItemXMICQtyDeltaThisCycleDBLAR() As String
    Public Shared ItemXMICQtyDeltaThisOrderDBLAR() As String
    Public Shared ItemXAccntIncomeAR() As String
    Public Shared ItemXAccntCOGSExpAR() As String
    Public Shared ItemXAccntAssetAR() As String
    Public Shared ItemXDateTimeCreatedStrAR() As String
    Public Shared ItemXDateTimeModStrAR() As String
    Public Shared ItemXSKUAR() As String


    Public Shared ItemXndx As Integer
    Public Shared ThisItemNdx As Integer
    Public Shared ItemServiceAdd As Item
    Public Shared ItemServiceRet As Item
    Public Shared ItemInventoryRet As Item
    Public Shared ItemNonInventoryRet As Item
    Public Shared ItemDiscountQuery As Item
    Public Shared ItemDiscountRetList As Item
    Public Shared ItemDiscountRet As Item
    Public Shared ItemFixedAssetRet As Item
    Public Shared ItemPaymentRet As Item
    Public Shared ItemGroupRet As Item
    Public Shared ItemSalesTaxQuery As Item
    Public Shared ItemSalesTaxRet As Item
    Public Shared ItemOtherChargeRet As Item
    Public Shared ItemSalesTaxGroupRet As Item
    Public Shared ItemServiceMod As Item

    Public Shared ItemServiceRetList As List(Of Item)
    Public Shared ItemNonInventoryRetList As List(Of Item)
    Public Shared ItemInventoryRetList As List(Of Item)
    Public Shared ItemSalesTaxGroupRetList As List(Of Item)
    Public Shared ItemSalesTaxRetList As List(Of Item)

    Public Shared ItemDiscountCollection As Collection
    Public Shared ItemPaymentCollection As Collection
    Public Shared ItemCollection As Collection
    Public Shared ItemInventoryUpdateCol As Collection
    Public Shared ItemSubNamesCollection As Collection ' sub items
    Public Shared ItemNonInventoryCollection As Collection
    Public Shared ItemInventoryCollection As Collection
    Public Shared ItemServiceCollection As Collection
    Public Shared ItemGroupCollection As Collection
    Public Shared ItemInventoryAssemblyCollection As Collection
    Public Shared ItemOtherChargeCollection As Collection
    Public Shared ItemSalesTaxCollection As Collection
    Public Shared ItemSalesTaxGroupCollection As Collection

    Public Shared ItemFN As String

    Public Shared ItemInventoryMod As Item
    Public Shared ItemNonInventoryMod As Item
    Public Shared ItemNonInventoryAdd As Item
    Public Shared ItemInventoryAssemblyAdd As Item
    Public Shared ItemInventoryAssemblyLine As Item


    Public Shared ItemSubTotalRet As Item
    Public Shared ItemInventoryAssemblyMod As Item
    Public Shared ItemInventoryAssemblyQuery As Item
    Public Shared ItemInventoryAssemblyRet As Item
    Public Shared ItemInventoryAssemblyRetList As List(Of Item)

    Public Shared ItemInventoryAssemblyLineList As List(Of Item)


    Public Shared ItemSubTotalCollection As Collection
    Public Shared BuildAssemblyCollection As Collection
    Public Shared ComponentItemLineCollection As Collection

    ''' <summary>
    ''' Default tax code names are upper case, the form in which GetTaxCodeNdx's query path stores
    ''' names in TaxCodeAR, and the lookup matches them case-insensitively anyway.
    ''' </summary>
    Public Shared TaxCodeTaxDefault As String = "TAX"
    Public Shared TaxCodeNonDefault As String = "NON"

    ' TaxCodeCollection
    Public Shared TaxCodeCollection As Collection
    ''' <summary>
    ''' TaxCodeAR and TaxCodeIDAR are indexed alike: GetTaxCodeNdx writes the upper-cased name and
    ''' the QuickBooks Id into the same slot and appends the returned TaxCode to TaxCodeCollection.
    ''' That collection is 1-based, so when all entries arrived that way the object for array index
    ''' 2 sits at collection position 3.
    ''' </summary>
    Public Shared TaxCodeAR() As String
    Public Shared TaxCodeIDAR() As String

    Public Shared TaxCodeSyncTokenAR() As String
    ''' <summary>
    ''' Next free slot in the tax code arrays. GetTaxCodeNdx writes at this index and only then
    ''' increments it, so after two query-path additions starting from 0 the entries are at 0 and 1
    ''' and TaxCodeNdx is 2.
    ''' </summary>
    Public Shared TaxCodeNdx As Integer = 0
    ''' <summary>
    ''' These start at -3, outside any valid array index, until a lookup assigns them.
    ''' </summary>
    Public Shared ThisTaxCodeNdx As Integer = -3
    Public Shared TaxCodeTaxDefaultNdx As Integer = -3
    Public Shared TaxCodeNonDefaultNdx As Integer = -3

    ' TaxRateCollection
    Public Shared TaxRateCollection As Collection
    Public Shared TaxRateIdAR() As String
    Public Shared TaxRateNmAR() As String
    ''' <summary>
    ''' Rate values are Decimal while TaxRateDefaultDbl is Double, so moving a rate between them
    ''' needs a conversion; GetTaxRateNdx searches only TaxRateNmAR.
    ''' </summary>
    Public Shared TaxRateValAR() As Decimal

    Public Shared TaxRateNdx As Integer = 0
    ''' <summary>
    ''' ThisTaxRateNdx and TaxRateDefaultNdx start at different negative values, neither a valid
    ''' index, while the default Id starts blank and the default rate at 0.0.
    ''' </summary>
    Public Shared ThisTaxRateNdx As Integer = -4
    Public Shared TaxRateDefaultId As String = ""
    Public Shared TaxRateDefaultNdx As Integer = -8
    Public Shared TaxRateDefaultDbl As Double = 0.0

    ''' <summary>
    ''' Returns an index into TaxCodeAR/TaxCodeIDAR, or a negative value: -34 when both name and Id
    ''' are blank or the arrays are unallocated without pDoQuery, and -1 when nothing matches. The
    ''' Id is tried first, then the trimmed name exactly, then upper-cased, then case-insensitively.
    ''' With pDoQuery, a miss queries QuickBooks and caches the first match, and pOutReason explains
    ''' negative results.
    ''' </summary>
    Public Shared Function GetTaxCodeNdx(pName As String, Optional ByVal pDoQuery As Boolean = False, Optional ByVal pId As String = "", Optional ByRef pOutReason As String = "") As Integer
        Dim qi, yi As Integer
        Dim myToUp As String = ""
        Dim loopToUp As String = ""
        pName = Trim(pName)

        ' Because of the Trim above, a name of only spaces counts as blank here.
        If pName = "" And pId = "" Then
            pOutReason = "Name / id blank"
            GetTaxCodeNdx = -34
            GoTo L1
        End If

        ' An unallocated array can't be searched. With pDoQuery, the search is skipped and the
        ' result set to -1 so that the query block at L2 still runs.
        If TaxCodeAR Is Nothing Then
            If Not pDoQuery Then
                pOutReason = "Array nothing "
                GetTaxCodeNdx = -34
                GoTo L1
            End If
            GetTaxCodeNdx = -1
            GoTo L2
        End If
        ' A matching Id wins over the name. If the Id isn't cached, the name search still runs, so
        ' an unknown Id with a known name still resolves.
        If pId <> "" Then
            GetTaxCodeNdx = Array.IndexOf(TaxCodeIDAR, pId)
            If GetTaxCodeNdx > -1 Then
                GoTo L1
            End If
        End If

        ' Matching order, e.g. pName "tax" with TaxCodeAR {"TAX","NON"}: the exact search misses
        ' and the upper-case search finds "TAX" at 0. The loop below handles entries stored in
        ' mixed case, such as "Tax", which neither IndexOf call matches.
        GetTaxCodeNdx = Array.IndexOf(TaxCodeAR, pName)
        myToUp = pName.ToUpper
        If GetTaxCodeNdx < 0 Then GetTaxCodeNdx = Array.IndexOf(TaxCodeAR, myToUp)
        If GetTaxCodeNdx < 0 Then
            For yi = 0 To TaxCodeAR.Length - 1
                loopToUp = UCase(TaxCodeAR(yi))
                If myToUp = loopToUp Then
                    'called generically with  in MODS addups
                    GetTaxCodeNdx = yi
                    Exit For
                End If
            Next
        End If

L2:
        ' Only a still-negative result with pDoQuery reaches QuickBooks; a cached hit never
        ' triggers a query.
        If GetTaxCodeNdx < 0 And pDoQuery Then
            Dim aTaxCode As List(Of Intuit.Ipp.Data.TaxCode) = QBAPITaxCodeQuerySub(pName, Nothing, pOutReason)
            ' With no match in QuickBooks, the function returns the -1 left by the search, and the
            ' not-found text replaces any reason the query set.
            If CommonStubNew.aIsNothingOrEmpty(aTaxCode, "") Then
                pOutReason = "Tax Code Not found in QuickBooks " & pName
                GoTo L1
            End If
            Dim xCB As Boolean = False
            Dim xSz1 As Integer = 10
            Dim xSZQty As Integer = 10
            Dim xStat As Integer = -33
            Dim WasArryRedimed2 As Boolean = False
            Dim xDisp As Boolean = False
            Dim xPos2 As String = ""
            ' CheckTaxCodeBounds runs before the slot at TaxCodeNdx is written, and the writes
            ' below rely on the arrays having room at that index after it.
            CheckTaxCodeBounds(xCB, xSz1, xSZQty, xStat, WasArryRedimed2, xDisp, xPos2)
            ' The caller's name is stored upper-cased rather than the name on the returned
            ' TaxCode, and only the first result of the query is kept.
            TaxCodeAR(TaxCodeNdx) = pName.ToUpper()
            TaxCodeIDAR(TaxCodeNdx) = aTaxCode(0).Id
            If TaxCodeCollection Is Nothing Then TaxCodeCollection = New Collection
            TaxCodeCollection.Add(aTaxCode(0))
            GetTaxCodeNdx = TaxCodeNdx

            ' The index is taken before the increment, so the returned slot is the one just
            ' written.
            TaxCodeNdx += 1
        End If

L1:
        ' Every path, including early failures, ends here and logs the index and reason. There is
        ' no On Error handler, so an exception from the query or the bounds call propagates to the
        ' caller.
        fnDebug("Get Tax Code Ndx Exit " & GetTaxCodeNdx & " " & pOutReason, 5, False, True, True, False, False)
        Exit Function
    End Function

    ''' <summary>
    ''' Returns an index into TaxRateNmAR for a rate name: -34 for a blank name or an unallocated
    ''' array, and -1 when no entry matches. Unlike GetTaxCodeNdx, there is no Id search and no
    ''' trim, so "Sales " does not match "Sales".
    ''' </summary>
    Public Shared Function GetTaxRateNdx(pName As String, Optional ByVal pDoQuery As Boolean = False, Optional ByRef pOutReason As String = "") As Integer
        Dim qi, yi As Integer
        Dim myToUp As String = ""
        Dim loopToUp As String = ""

        If pName = "" Then
            pOutReason = "Name blank"
            GetTaxRateNdx = -34
            Return GetTaxRateNdx
        End If

        ' Exit Function here returns the -34 just assigned to the function name.
        If TaxRateNmAR Is Nothing Then
            pOutReason = "Array nothing "
            GetTaxRateNdx = -34
            Exit Function
        End If

        ' Same order as the tax code search: exact, then upper-cased, then a case-insensitive loop
        ' over every entry.
        GetTaxRateNdx = Array.IndexOf(TaxRateNmAR, pName)
        myToUp = pName.ToUpper
        If GetTaxRateNdx < 0 Then GetTaxRateNdx = Array.IndexOf(TaxRateNmAR, myToUp)
        If GetTaxRateNdx < 0 Then
            For yi = 0 To TaxRateNmAR.Length - 1
                loopToUp = UCase(TaxRateNmAR(yi))
                If myToUp = loopToUp Then
                    'called generically with  in MODS addups
                    GetTaxRateNdx = yi
                    Exit For
                End If
            Next
        End If

        If GetTaxRateNdx < 0 And pDoQuery Then
            yi = yi
        End If

    End Function

    ''' <summary>
    ''' Adds a payment term through the shared DataService and returns True when the service hands
    ''' back an object, with its Id and SyncToken in the ByRef outputs. A blank name returns False
    ''' without a call. Due and discount days go through Val, so blank or non-numeric text becomes
    ''' 0, and errors are reported through DoErrorsNoReturnStd.
    ''' </summary>
    Public Shared Function QBAPITermsAddSub(pName As String,
                                  Optional ByVal pType As String = "STANDARD",
                                  Optional ByVal pTypeEn As SalesTermTypeEnum = SalesTermTypeEnum.STANDARD, ' this is type they use not sure how important
                                  Optional ByVal pDueDays As String = "",
                                  Optional ByVal pDiscDays As String = "",
                                  Optional ByVal pDiscPct As String = "",
                                  Optional ByRef pOutRetObj As Term = Nothing,
                                  Optional ByRef pOutListID As String = "",
                                  Optional ByRef pOutSyncToken As String = "",
                                  Optional ByRef pOutReason As String = ""
                                  ) As Boolean

        Dim itemndx As Integer = 0
        Dim qi As Integer = 0
        Dim zi As Integer = 0
        Dim dNdx1 As Integer = 0
        Dim dNdx2 As Integer = 0
        Dim dNdx3 As Integer = 0
        Dim fndname1 As String = ""
        Dim fndname2 As String = ""
        Dim fndname3 As String = ""
        Dim terms As String

        On Error GoTo ERH

        ' Outputs are cleared first so that a failed or rejected add never leaves values from an
        ' earlier call in the caller's variables.
        pOutReason = ""
        pOutListID = ""
        pOutSyncToken = ""
        pOutRetObj = Nothing

        If pName = "" Then
            pOutReason = "No name"
            GoTo L1
        End If

        Dim ItemToAddObj As New Term
        Dim duedays As Integer
        Dim ItemToAddObjsptoken As String

        ItemToAddObj.Name = pName
        ItemToAddObj.Type = pType


        ' DiscountPercentSpecified must be set together with the value, otherwise the serializer
        ' omits the percent from the request; a blank pDiscPct leaves both unset.
        If pDiscPct <> "" Then
            ItemToAddObj.DiscountPercent = Val(pDiscPct)
            ItemToAddObj.DiscountPercentSpecified = True
        End If
        ItemToAddObj.Active = True
        ItemToAddObj.ActiveSpecified = True
        ' Val reads the leading number, e.g. "30" gives 30, "30 days" gives 30 and blank text
        ' gives 0.
        duedays = CInt(Val(pDueDays))

        ' The two arrays are read as pairs by position: index 0 carries the due days tagged
        ' DueDays and index 1 the discount days tagged DiscountDays. With pDueDays "30" and
        ' pDiscDays "10", the term is sent as DueDays 30, DiscountDays 10. Reordering one array
        ' without the other swaps the meaning.
        ItemToAddObj.AnyIntuitObjects = New Object() {duedays, CInt(Val(pDiscDays))}
        ItemToAddObj.ItemsElementName = New ItemsChoiceType() {ItemsChoiceType.DueDays, ItemsChoiceType.DiscountDays}

        pOutRetObj = TheDataService.Add(ItemToAddObj) ' add basically the same whether Cust is a parent or subCust

        ' Success means only that Add returned an object; its Id and SyncToken are copied out for
        ' later reads or updates of this term.
        QBAPITermsAddSub = If(pOutRetObj Is Nothing = False, True, False)
        If QBAPITermsAddSub = True Then
            pOutListID = pOutRetObj.Id
            pOutSyncToken = pOutRetObj.SyncToken
        End If

L1:
        fnDebug("AB API TErms Add Sub Exit " & QBAPITermsAddSub & " " & pOutReason, 5, False, True, True, False, False)

        Exit Function

ERH:
        ' Ern, Erd and WhereAt are not declared here; they carry the error details and location
        ' into the reason text.
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "Stand Terms Add Sub err=" & Ern & " " & Erd & vbCrLf & WhereAt

        ' With MyTesting, the debugger stops with L = 0, which resumes the failing line; changing
        ' L while stopped picks exit (1) or continuing after it (2).
        If MyTesting = True Then
            L = 0
            Stop
            If L = 0 Then Resume
            If L = 1 Then Exit Function
            If L = 2 Then Resume Next
        End If

        ' The returned value is whatever the function holds at the failure point, which is False
        ' if the error came before the result was assigned.
        DoErrorsNoReturnStd(pOutReason, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)

        Return QBAPITermsAddSub

    End Function


End Class ' this class
