' Fills a QuickBooks Online Customer from flat string and flag inputs, and builds the SDK service
' context that those lookups use. QBAPICustomerAddModCommonSub copies names, phones, addresses and
' flags onto a Customer supplied by the caller. It resolves parent, payment method and terms to
' ids, querying the company by name when only a name is given, and stops with False and a reason
' at the first failed lookup or invalid value. QBSetValRV creates a reference object when needed
' and stores an id in it. QBAPIHouseKeeper builds the OAuth validator, ServiceContext and
' DataService and publishes them in shared theContext and TheDataService, which the terms and
' payment-method lookups read.
Imports System.Collections.Generic
Imports System.Web

Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.LinqExtender
Imports Intuit.Ipp.Security

Partial Public Class QBAPIV3Cl


    ''' <summary>
    ''' pObj is a ByRef Object, so when a property such as Customer.ParentRef is passed in, Visual
    ''' Basic copies the newly created ReferenceType back into that property after the call. On an
    ''' error, pOutReason gets the error number and text and the sub returns without raising.
    ''' </summary>
    Public Shared Sub QBSetValRV(ByRef pObj As Object, ByRef pDat As String, Optional ByRef pOutReason As String = "")
        On Error GoTo ErrorHandler
        If pObj Is Nothing Then
            pObj = New Intuit.Ipp.Data.ReferenceType
        End If
        pObj.Value = pDat
LabelX:
        Exit Sub

ErrorHandler:

        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "QuickBooks SET VAL RV Err=" & Ern & " " & Erd

        ' With MyTesting on, execution halts in the debugger and L, set by hand there, picks the
        ' path: 0 retries the failing line, 1 leaves and 2 skips the line.
        If MyTesting Then
            L = 0
            Stop
            If L = 0 Then Resume
            If L = 1 Then Exit Sub
            If L = 2 Then Resume Next

        End If
        Resume LabelX

    End Sub


    ''' <summary>
    ''' Fills pCustomer in place for both adds and modifies, and applies only the inputs handled
    ''' below. Every early exit goes through LabelEndWith with WasOk still False and the cause in
    ''' pOutReason, so the result is True only when the end is reached. pOutParentId reports the
    ''' parent id that was actually stored.
    ''' </summary>
    Public Shared Function QBAPICustomerAddModCommonSub(ByRef pCustomer As Customer, ByVal pName As String, Optional ByVal pLName As String = Nothing, Optional ByVal pFName As String = Nothing, Optional ByVal pMName As String = Nothing, Optional ByVal pTitle As String = "", Optional ByVal pSuffix As String = "", _
           Optional ByVal pDisplayName As String = "", Optional ByVal pUseDisplayNameOnChecks As Boolean = False, Optional ByVal pCompany As String = Nothing, Optional ByVal pParent As String = Nothing, Optional ByVal pParentId As String = Nothing, _
           Optional ByRef pOutParentId As String = Nothing, Optional ByVal pPhone As String = Nothing, Optional ByVal pPhoneAlt As String = Nothing, Optional ByVal pPhoneMobile As String = Nothing, Optional pFax As String = Nothing, Optional pBAddrAR As String() = Nothing, Optional ByVal pSAddrAR As String() = Nothing, _
           Optional ByVal pEmail As String = Nothing, Optional ByVal pWeb As String = Nothing, Optional ByVal pActive As String = Nothing, Optional ByVal pContact As String = Nothing, Optional ByVal pContactAlt As String = Nothing, Optional ByVal pTaxCode As String = Nothing, Optional ByVal pTaxCodeId As String = Nothing, Optional ByVal pIsTaxableStr As String = "", _
           Optional ByVal pNotes As String = Nothing, Optional ByVal pIsJob As Boolean = False, Optional ByVal pBillWithParent As Boolean = False, Optional ByVal pPaymentMethod As String = Nothing, Optional ByVal pPaymentMethodId As String = Nothing, _
           Optional ByVal pTerms As String = Nothing, Optional ByVal pTermsId As String = Nothing, Optional ByVal pDeliveryMethod As String = Nothing, Optional ByVal pResaleNum As String = Nothing, Optional ByVal pAccntNo As String = Nothing, Optional ByVal pType As String = "", Optional ByRef pOutInTypeId As String = "", _
           Optional ByRef pNew As Boolean = True, _
           Optional ByVal pAddParents As Boolean = True, Optional ByVal pCFAR() As String = Nothing, Optional ByRef pOutReason As String = "") As Boolean

        Dim ApMethodId As Integer = 0

        Dim LO As Integer
        Dim pS As String
        Dim pSub As String = "QBAPICustomerAddModCommonSub"

        Dim sAR() As String
        Dim UID As String
        Dim tR As String
        Dim HasPerm As Boolean
        Dim al As Integer
        Dim dAR() As String
        Dim tDesc As String
        Dim tExp As String

        Dim OS As String
        Dim pPhAR() As String
        Dim pL As String
        Dim pS1 As String

        Dim pActiveA As Short
        Dim pAccntNoLen As Short

        Dim WhereAt As String = Nothing
        Dim WasOk As Boolean

        WasOk = False
        pS = ""
        pS1 = ""
        pL = ""
        OS = ""

        Dim cR As List(Of Intuit.Ipp.Data.Customer)
        Dim pTelePhone As Intuit.Ipp.Data.TelephoneNumber
        Dim pParentRefIn As String
        Dim pPaymentMethods As List(Of Intuit.Ipp.Data.PaymentMethod)

        Dim pTermId As String
        Dim pTermQ As Intuit.Ipp.Data.Term
        Dim pTRecSvc As Intuit.Ipp.QueryFilter.QueryService(Of Intuit.Ipp.Data.Term)
        Dim tEmailAddr As Intuit.Ipp.Data.EmailAddress

        Dim pPaymentMethodOK As Boolean = False

        Static pVend As New Intuit.Ipp.Data.Vendor
        Static qTR As Intuit.Ipp.Data.TaxRate
        Static RecSvc2 As Intuit.Ipp.QueryFilter.QueryService(Of Intuit.Ipp.Data.TaxRate)

        pActiveA = 0
        pAccntNoLen = 10
        al = 0
        UID = ""

        On Error GoTo ErrorHandler

        pOutReason = ""
        pOutParentId = ""

        ' pName is a colon-separated path, and its last segment, trimmed, becomes the display
        ' name: "Parent:Job 1 " splits into {"Parent", "Job 1 "}, giving "Job 1". The full text
        ' still goes to FullyQualifiedName below.
        sAR = Split(pName, ":")
        tR = pName

        If sAR.Length > 0 Then
            tR = Trim(sAR(sAR.Length - 1))
        End If

        If aIsNotNil(pDisplayName) Then tR = pDisplayName

        QBSetVal(pCustomer.DisplayName, tR, False, False, False, True, False, "")

        If aIsNotNil(pIsTaxableStr) Then
            ' Any value starting with T or Y in any case, or exactly "1", is taxable, while "No"
            ' or "0" sets False. TaxableSpecified has to be set or the serializer leaves the flag
            ' out.
            B = pIsTaxableStr.ToUpper.StartsWith("T") Or pIsTaxableStr.ToUpper.StartsWith("Y") Or pIsTaxableStr = "1"
            pCustomer.Taxable = B
            pCustomer.TaxableSpecified = True
        End If

        QBSetVal(pCustomer.FullyQualifiedName, pName, False, False, False, True, False, "")
        QBSetVal(pCustomer.FamilyName, pLName, False, False, False, True, False, "")
        QBSetVal(pCustomer.GivenName, pFName, False, False, False, True, False, "")
        QBSetVal(pCustomer.MiddleName, pMName, False, False, False, True, False, "")
        QBSetVal(pCustomer.Title, pTitle, False, False, False, True, False, "")
        QBSetVal(pCustomer.Suffix, pSuffix, False, False, False, True, False, "")

        ' A parent given by name or id makes this a sub-customer (job). Visual Basic treats
        ' Nothing <> "" as False, so omitted arguments skip the block.
        If pParent <> "" Or pParentId <> "" Then

            ' Without an id the parent is looked up by name. The id then written to ParentRef is
            ' whatever pParentId holds once the query returns, and an empty result ends with
            ' "Parent not found".
            If pParentId = "" Then
                cR = QBAPICustomerQuerySub(pParent, Nothing, Nothing, pParentId, "", pOutReason)

                If aIsNothingOrEmpty(cR, "") Then
                    pOutReason = "Parent not found " & pParent
                    GoTo LabelEndWith
                End If
            End If

            QBSetValRV(pCustomer.ParentRef, pParentId)
            pOutParentId = pParentId

            pCustomer.Job = True
            pCustomer.JobSpecified = True
        End If

        QBSetVal(pCustomer.CompanyName, pCompany, False, False, False, True, False, "")

        ' Phone numbers keep at most their first 21 characters; Left returns shorter strings
        ' whole.
        If pPhone <> "" Then
            pTelePhone = New Intuit.Ipp.Data.TelephoneNumber()
            pCustomer.PrimaryPhone = New Intuit.Ipp.Data.TelephoneNumber()
            pCustomer.PrimaryPhone.FreeFormNumber = Left(pPhone, 21)
        End If

        If pPhoneAlt <> "" Then
            pCustomer.AlternatePhone = New Intuit.Ipp.Data.TelephoneNumber()
            pCustomer.AlternatePhone.FreeFormNumber = Left(pPhoneAlt, 21)
        End If

        If Not (pPhoneMobile Is Nothing OrElse pPhoneMobile = "") Then
            pCustomer.Mobile = New Intuit.Ipp.Data.TelephoneNumber()
            pCustomer.Mobile.FreeFormNumber = Left(pPhoneMobile, 21)
        End If

        If pFax <> "" Then
            pCustomer.Fax = New Intuit.Ipp.Data.TelephoneNumber()
            pCustomer.Fax.FreeFormNumber = Left(pFax, 21)
        End If

        If aIsNotNil(pWeb) Then
            pCustomer.WebAddr = New Intuit.Ipp.Data.WebSiteAddress
            If Not pWeb.ToLower.StartsWith("http://") AndAlso Not pWeb.ToLower.StartsWith("https://") Then
                pWeb = "http://" & pWeb
            End If
            pCustomer.WebAddr.URI = pWeb
        End If


        Dim pAddr As Intuit.Ipp.Data.PhysicalAddress

        pAddr = New Intuit.Ipp.Data.PhysicalAddress

        ' An address is converted by DoCommonAddr only when its array is supplied, so an omitted
        ' array leaves the address already on the Customer untouched.
        If pBAddrAR IsNot Nothing Then
            pCustomer.BillAddr = DoCommonAddr(pBAddrAR)
        End If

        If pSAddrAR IsNot Nothing Then
            pCustomer.ShipAddr = DoCommonAddr(pSAddrAR)
        End If

        QBSetVal(pCustomer.ResaleNum, pResaleNum, False, False, False, True, False, "")
        QBSetVal(pCustomer.AcctNum, pAccntNo, False, False, False, True, False, "")

        Dim pPaymeId As String

        ' An explicit payment-method id is used as given. Otherwise the name is queried and
        ' accepted only when exactly one method comes back; zero or several matches end with
        ' "Payment method not found".
        If Not String.IsNullOrEmpty(pPaymentMethod) Or Not String.IsNullOrEmpty(pPaymentMethodId) Then
            pPaymeId = pPaymentMethodId
            pPaymentMethods = Nothing

            If String.IsNullOrEmpty(pPaymeId) Then
                pPaymentMethods = QBAPIPaymentMethodQuery(pPaymentMethod, theContext, Nothing, "")
            End If

            If pPaymentMethods IsNot Nothing AndAlso pPaymentMethods.Count = 1 Then
                pPaymeId = pPaymentMethods(0).Id
            End If

            If Not String.IsNullOrEmpty(pPaymeId) Then
                pCustomer.PaymentMethodRef = New Intuit.Ipp.Data.ReferenceType With {.Value = pPaymeId}
                pPaymentMethodOK = True
            End If

            If Not pPaymentMethodOK Then
                pOutReason = "Payment method not found " & pPaymentMethod
                GoTo LabelEndWith
            End If
        End If

        ' Only the first letter counts: A, Y or T ("Active", "Yes", "True") set True, and I, N or
        ' F set False. Any other start, such as "X", is rejected before ActiveSpecified is set.
        If Not String.IsNullOrEmpty(pActive) Then
            tR = pActive.ToUpper

            If tR.StartsWith("A") OrElse tR.StartsWith("Y") OrElse tR.StartsWith("T") Then
                pCustomer.Active = True
            Else
                If tR.StartsWith("I") OrElse tR.StartsWith("N") OrElse tR.StartsWith("F") Then
                    pCustomer.Active = False
                Else
                    pOutReason = "Invalid Active " & pActive
                    GoTo LabelEndWith
                End If
            End If
            pCustomer.ActiveSpecified = True
        End If

        ' Text is mapped by substring with the don't test first, so "DON'T SEND" becomes the none
        ' constant rather than email. Text containing neither PRINT nor SEND is stored unchanged.
        If pDeliveryMethod <> "" Then
            tR = pDeliveryMethod.ToUpper
            If tR.Contains("DONT") OrElse tR.Contains("DON'T") Then
                pDeliveryMethod = DeliverMethodNoneCon
            Else
                If tR.Contains("PRINT") Then pDeliveryMethod = DeliverMethodPrintCon Else If tR.Contains("SEND") Then pDeliveryMethod = DeliverMethodEmailCon
            End If
            QBSetVal(pCustomer.PreferredDeliveryMethod, pDeliveryMethod, False, False, False, True, False, "")
        End If


        QBSetVal(pCustomer.Notes, pNotes, False, False, False, True, False, "")
        QBSetVal(pCustomer.AltContactName, pContact, False, False, False, True, False, "")

        pTermId = Nothing

        If Not String.IsNullOrEmpty(pTerms) Or Not String.IsNullOrEmpty(pTermsId) Then
            pTermId = pTermsId

            If String.IsNullOrEmpty(pTermId) Then

                WhereAt = "QBCMCS SELEECT "
                ' Single quotes are backslash-escaped for the query language, so Owner's Terms is
                ' sent as Owner\'s Terms. MaxResults 1 keeps only the first match.
                tR = "SELECT * FROM Term WHERE Name = '" & pTerms.Replace("'", "\'") & "' MaxResults 1"

                pTRecSvc = New Intuit.Ipp.QueryFilter.QueryService(Of Intuit.Ipp.Data.Term)(theContext)

                ' A WhereAt value ending in RESUME lets the error handler re-run the failing query
                ' once. The handler appends " Retried", so a second failure no longer matches and
                ' jumps to LabelEndWith.
                WhereAt = "QBCMCS TRY TERMS RESUME"

                pTermQ = pTRecSvc.ExecuteIdsQuery(tR).FirstOrDefault()

                ' Changing WhereAt after the query stops later errors from being retried.
                WhereAt = "QBCMCS TRY TERMS RESUME After"

                If pTermQ Is Nothing Then
                    pOutReason = "Terms not found in " & AccntAp & " terms=" & pTerms
                    GoTo LabelEndWith
                End If

                pTermId = pTermQ.Id
            End If

            If Not String.IsNullOrEmpty(pTermId) Then
                pCustomer.SalesTermRef = New Intuit.Ipp.Data.ReferenceType
                pCustomer.SalesTermRef.Value = pTermId
            End If
        End If

        dAR = Nothing
        tDesc = ""
        tExp = ""
        al = 0

        If Not String.IsNullOrEmpty(pEmail) Then
            tEmailAddr = New Intuit.Ipp.Data.EmailAddress
            tEmailAddr.Address = pEmail
            pCustomer.PrimaryEmailAddr = tEmailAddr
        End If


        ' The result becomes True only here, after no check above jumped out.
        WasOk = True

LabelEndWith:
        fnDebug("QBAP Customer Mod Common Sub exit " & WasOk & " " & pOutReason & " ParentId=" & pParentId, 5, False, True, True, False, False)
LabelX:
        QBAPICustomerAddModCommonSub = WasOk
        Exit Function

ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description

        pOutReason = "QBAP Customer Mod Common Sub Err=" & Ern & " " & Erd

        If MyTesting Then
            L = 0
            Stop
            If L = 0 Then Resume
            If L = 1 Then GoTo LabelX
            If L = 2 Then Resume Next
        End If

        ' Outside testing, only the terms query is retried (it is the only step that sets WhereAt
        ' to end in RESUME). All other errors return False through LabelEndWith with the error
        ' text in pOutReason.
        If WhereAt IsNot Nothing AndAlso WhereAt.EndsWith("RESUME") Then
            WhereAt = WhereAt & " Retried"
            Resume
        Else
            Resume LabelEndWith
        End If

    End Function

    ''' <summary>
    ''' Clears the outputs first, but the consumer key and secret are assigned before the profile
    ''' check, so a False result can still carry them. Consumer credentials come from TheConsumerKey
    ''' and TheConsumerSecret, falling back to the consumerKey and consumerSecret app settings when
    ''' those are empty. Desktop mode takes realm and tokens from pProfile; otherwise they come from
    ''' GetMyRestProfile. Exceptions come back as pOutReason with False.
    ''' </summary>
    Public Shared Function QBAPIHouseKeeper(ByRef pOutRealmID As String, ByRef pOutAccessToken As String, ByRef pOutAccessTokenSecret As String, ByRef pOutConsumerKey As String, ByRef pOutConsumerSecret As String, ByRef pOutContext As ServiceContext, ByRef pOutDataService As DataService, Optional ByVal pDesktop As Boolean = False, Optional pProfile As IppRealmOAuthProfile = Nothing, Optional ByRef pOutReason As String = "") As Boolean
        Dim ls As Integer = 0
        Dim OAuthRV As OAuthRequestValidator

        Dim pS As String = ""

        QBAPIHouseKeeper = False

        pOutReason = ""

        pOutRealmID = ""
        pOutAccessToken = ""
        pOutAccessTokenSecret = ""

        pOutConsumerKey = ""
        pOutConsumerSecret = ""

        pOutContext = Nothing
        pOutDataService = Nothing

        ' For a company outside the US (an empty QBCountry counts as US), the shared default tax
        ' code names are cleared.
        If QBCountry <> "US" AndAlso QBCountry <> "" Then
            TaxCodeTaxDefault = ""
            TaxCodeNonDefault = ""
        End If


        ' In a web app the function returns True at once, leaving every output empty and the
        ' shared context untouched.
        If ThisIsAWebApp Then QBAPIHouseKeeper = True : Exit Function


        Try
            pOutConsumerKey = TheConsumerKey
            pOutConsumerSecret = TheConsumerSecret

            If TheConsumerKey = "" Then
                If System.Configuration.ConfigurationSettings.AppSettings("consumerKey") IsNot Nothing Then
                    pOutConsumerKey = System.Configuration.ConfigurationSettings.AppSettings("consumerKey").ToString
                End If
            End If

            If TheConsumerSecret = "" Then
                If System.Configuration.ConfigurationSettings.AppSettings("consumerSecret") IsNot Nothing Then
                    pOutConsumerSecret = System.Configuration.ConfigurationSettings.AppSettings("consumerSecret").ToString
                End If
            End If

            ' Without a profile there are no tokens to sign with, so desktop mode fails before any
            ' context is created.
            If pDesktop Then
                If pProfile Is Nothing Then
                    pOutReason = "Profile is nothing"
                    Return False
                End If

                OAuthRV = New OAuthRequestValidator(pProfile.accessToken, pProfile.accessSecret, pOutConsumerKey, pOutConsumerSecret)

                pOutContext = New ServiceContext(pProfile.realmId, IntuitServicesType.QBO, OAuthRV)
                pOutDataService = New DataService(pOutContext)
            Else
                pOutRealmID = GetMyRestProfile.RealmId
                pOutAccessToken = GetMyRestProfile.OAuthAccessToken
                pOutAccessTokenSecret = GetMyRestProfile.OAuthAccessTokenSecret
                ls = 1

                OAuthRV = New OAuthRequestValidator(pOutAccessToken, pOutAccessTokenSecret, pOutConsumerKey, pOutConsumerSecret)
                ls = 1
            End If

            If Not pDesktop Then
                pOutContext = New ServiceContext(pOutAccessToken, pOutRealmID, IntuitServicesType.QBO, OAuthRV)
                ls = 1
                pOutDataService = New DataService(pOutContext)
            End If

            ' The shared fields are set only after both objects are built, making this the context
            ' used later, for example by the terms QueryService.
            theContext = pOutContext
            TheDataService = pOutDataService
            QBAPIHouseKeeper = True
        Catch ex As Exception
            ls = 0
            pS = ex.Message
            pOutReason = ex.Message
        End Try


    End Function

End Class
