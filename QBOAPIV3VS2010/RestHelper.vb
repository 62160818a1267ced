' Wraps the Intuit IPP SDK so callers can fetch lists of accounting entities and disconnect a
' company connection. Each list method takes OAuth credentials from one of two profile shapes,
' combines them with the consumer key and secret from app settings into a ServiceContext, then
' enumerates a QueryService and copies the results into a List. The RestProfile overloads share
' getServiceContext and take the service type from the profile, while the IppRealmOAuthProfile
' overloads build their own context with the service type fixed to QBO. callPlatform signs a raw
' GET with the DevDefined OAuth library using the shared CommonStubNew._ippRealmOAuthProfile, not
' a profile argument. The class itself holds no state.
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.LinqExtender


''' <summary>
''' The private constructor means the class is never instantiated and every member is called through
''' the type.
''' </summary>
Public NotInheritable Class RestHelper
  Private Sub New()
  End Sub
  ''' <summary>
  ''' The disconnect request is signed with the shared CommonStubNew tokens, not with the profile
  ''' passed in, and its response is discarded. If callPlatform throws, clearProfile is not reached
  ''' and the profile keeps its tokens. If the shared token is empty, no request is sent but the
  ''' profile is still cleared.
  ''' </summary>
  Public Shared Sub disconnectRealm(ByVal profile As RestProfile)

    callPlatform("https://appcenter.intuit.com/api/v1/Connection/Disconnect")

    clearProfile(profile)

  End Sub
  ''' <summary>
  ''' Blanks the tokens and realm, sets DataSource to -1 and persists the result with Save. Later
  ''' RestProfile list calls will pass these empty values and the -1 cast into getServiceContext.
  ''' </summary>
  Public Shared Sub clearProfile(ByVal profile As RestProfile)
    profile.OAuthAccessToken = ""
    profile.OAuthAccessTokenSecret = ""
    profile.RealmId = ""
    profile.DataSource = -1
    profile.Save()

  End Sub

  ''' <summary>
  ''' Returns the response body of an OAuth 1.0a HMAC-SHA1 signed GET to url, or an empty string
  ''' without any request when the shared access token is empty. Reading accessToken.Length means a
  ''' Nothing shared profile or token raises NullReferenceException instead of returning "".
  ''' </summary>
  Public Shared Function callPlatform(ByVal url As String) As String

    Dim consumerContext As New DevDefined.OAuth.Consumer.OAuthConsumerContext
    consumerContext.ConsumerKey = System.Configuration.ConfigurationSettings.AppSettings("consumerKey")
    consumerContext.SignatureMethod = "HMAC-SHA1"
    consumerContext.ConsumerSecret = System.Configuration.ConfigurationSettings.AppSettings("consumerSecret")
    ' The session is given an existing access token below and never runs the token-exchange flow,
    ' so these endpoint URLs are not contacted by this method.
    Dim session = New DevDefined.OAuth.Consumer.OAuthSession(consumerContext, "http://www.example.com", "http://www.example.com", "http://www.example.com")
    ' Places the OAuth parameters in the Authorization header rather than in the query string, so
    ' url is sent unchanged.
    session.ConsumerContext.UseHeaderForOAuthParameters = True


    If CommonStubNew._ippRealmOAuthProfile.accessToken.Length > 0 Then
      ' The consumer key is read from app settings again here; it must match the one on
      ' consumerContext for the signature to verify.
      session.AccessToken = New DevDefined.OAuth.Framework.TokenBase With { _
         .Token = CommonStubNew._ippRealmOAuthProfile.accessToken, .ConsumerKey = System.Configuration.ConfigurationSettings.AppSettings("consumerKey"), .TokenSecret = CommonStubNew._ippRealmOAuthProfile.accessSecret}

      Dim iconsumerreq = session.[Request]()
      iconsumerreq = iconsumerreq.Get().ForUrl(url)

      Try
        ' SignWithToken signs with both consumer and token secrets, and ReadBody performs the HTTP
        ' request, so any network or HTTP error surfaces from these two lines and is passed on to
        ' the caller.
        iconsumerreq = iconsumerreq.SignWithToken()
        Dim output As String = iconsumerreq.ReadBody()

        Return output
      Catch ex As Exception
        Throw ex
      End Try

    Else
      Return ""
    End If

  End Function 'end callPlatform

  Public Shared Function callPlatformOrig(ByVal profile As RestProfile, ByVal url As String) As String
    Return Nothing
  End Function
  ''' <summary>
  ''' Builds a DataService over the same context getServiceContext produces, so it carries the same
  ''' credentials and realm.
  ''' </summary>
  Private Shared Function getDataService(ByVal profile As RestProfile) As DataService
    Dim context As ServiceContext = getServiceContext(profile)
    Dim service As New DataService(context)

    Return service
  End Function

  ''' <summary>
  ''' Shared context builder for every RestProfile overload. Calling ToString on a missing app
  ''' setting raises NullReferenceException here, before any request is made. DataSource is cast
  ''' directly to IntuitServicesType, so the profile must hold a value of that enum.
  ''' </summary>
  Private Shared Function getServiceContext(ByVal profile As RestProfile) As ServiceContext
    Dim consumerKey As String = System.Configuration.ConfigurationSettings.AppSettings("consumerKey").ToString()
    Dim consumerSecret As String = System.Configuration.ConfigurationSettings.AppSettings("consumerSecret").ToString()
    Dim qboReqVal As New OAuthRequestValidator(profile.OAuthAccessToken, profile.OAuthAccessTokenSecret, consumerKey, consumerSecret)

    Dim context As New ServiceContext(profile.RealmId, CType(profile.DataSource, Intuit.Ipp.Core.IntuitServicesType), qboReqVal)

    ' request/response logging to the file system is off by default:
    context.IppConfiguration.Logger.RequestLog.EnableRequestResponseLogging = False

    ' Only takes effect if logging is turned on above; with logging off, nothing is written to
    ' this folder.
    context.IppConfiguration.Logger.RequestLog.ServiceRequestLoggingLocation = "c:\000logsProdv3"
    Return context
  End Function

  ''' <summary>
  ''' ToList forces the query to run inside this call, so service or credential errors are raised
  ''' here and not at a later point of use.
  ''' </summary>
  Public Shared Function getCustomerList(ByVal profile As RestProfile) As List(Of Customer)


    Dim context As ServiceContext = getServiceContext(profile)
    Dim querySvc As New Intuit.Ipp.QueryFilter.QueryService(Of Customer)(context)

    Return (From c As Customer In querySvc Select c).ToList()

  End Function
  ''' <summary>
  ''' Unlike the class, term, account, item, company and preferences overloads, this one has no
  ''' Nothing check, so a Nothing profile throws on the first field access.
  ''' </summary>
  Public Shared Function getCustomerList(ByVal _ippRealmOAuthProfile As IppRealmOAuthProfile) As List(Of Customer)


    ' Without ToString, a missing setting reaches OAuthRequestValidator as Nothing instead of
    ' failing on this line.
    Dim consumerKey As String = System.Configuration.ConfigurationSettings.AppSettings("consumerKey")
    Dim consumerSecret As String = System.Configuration.ConfigurationSettings.AppSettings("consumerSecret")
    Dim qboReqVal As New OAuthRequestValidator(_ippRealmOAuthProfile.accessToken, _ippRealmOAuthProfile.accessSecret, consumerKey, consumerSecret)

    Dim context As New ServiceContext(_ippRealmOAuthProfile.realmId, Intuit.Ipp.Core.IntuitServicesType.QBO, qboReqVal)
    Dim service As New Intuit.Ipp.DataService.DataService(context)
    Dim querySvc As New Intuit.Ipp.QueryFilter.QueryService(Of Customer)(context)

    Return (From c As Customer In querySvc Select c).ToList()

  End Function

  ''' <summary>
  ''' Same pattern as getCustomerList: the context comes from the profile's tokens, realm and
  ''' DataSource, and the query runs at ToList.
  ''' </summary>
  Public Shared Function getEmployeeList(ByVal profile As RestProfile) As List(Of Employee)

    Dim context As ServiceContext = getServiceContext(profile)
    Dim querySvc As New Intuit.Ipp.QueryFilter.QueryService(Of Employee)(context)

    Return (From c As Employee In querySvc Select c).ToList()

  End Function
  ''' <summary>
  ''' Has no Nothing check, so a Nothing profile throws here rather than returning Nothing.
  ''' </summary>
  Public Shared Function getEmployeeList(ByVal _ippRealmOAuthProfile As IppRealmOAuthProfile) As List(Of Employee)

    Dim consumerKey As String = System.Configuration.ConfigurationSettings.AppSettings("consumerKey")
    Dim consumerSecret As String = System.Configuration.ConfigurationSettings.AppSettings("consumerSecret")
    Dim qboReqVal As New OAuthRequestValidator(_ippRealmOAuthProfile.accessToken, _ippRealmOAuthProfile.accessSecret, consumerKey, consumerSecret)

    Dim context As New ServiceContext(_ippRealmOAuthProfile.realmId, Intuit.Ipp.Core.IntuitServicesType.QBO, qboReqVal)
    Dim service As New Intuit.Ipp.DataService.DataService(context)
    Dim querySvc As New Intuit.Ipp.QueryFilter.QueryService(Of Employee)(context)

    Return (From c As Employee In querySvc Select c).ToList()

  End Function

  ''' <summary>
  ''' [Class] is bracketed because Class is a Visual Basic keyword; the entity type is the SDK's
  ''' Class.
  ''' </summary>
  Public Shared Function getClassList(ByVal profile As RestProfile) As List(Of [Class])

    Dim context As ServiceContext = getServiceContext(profile)
    Dim querySvc As New Intuit.Ipp.QueryFilter.QueryService(Of [Class])(context)

    Return (From c As [Class] In querySvc Select c).ToList()

  End Function

  ''' <summary>
  ''' A Nothing profile returns Nothing, not an empty list, so callers must test for Nothing before
  ''' iterating.
  ''' </summary>
  Public Shared Function getClassList(ByVal _ippRealmOAuthProfile As IppRealmOAuthProfile) As List(Of [Class])
    If _ippRealmOAuthProfile Is Nothing Then
      Return Nothing
    End If

    Dim consumerKey As String = System.Configuration.ConfigurationSettings.AppSettings("consumerKey")
    Dim consumerSecret As String = System.Configuration.ConfigurationSettings.AppSettings("consumerSecret")
    Dim qboReqVal As New OAuthRequestValidator(_ippRealmOAuthProfile.accessToken, _ippRealmOAuthProfile.accessSecret, consumerKey, consumerSecret)

    Dim context As New ServiceContext(_ippRealmOAuthProfile.realmId, Intuit.Ipp.Core.IntuitServicesType.QBO, qboReqVal)
    Dim service As New Intuit.Ipp.DataService.DataService(context)
    Dim querySvc As New Intuit.Ipp.QueryFilter.QueryService(Of [Class])(context)

    Return (From c As [Class] In querySvc Select c).ToList()

  End Function
  Public Shared Function getTermList(ByVal profile As RestProfile) As List(Of Term)

    Dim context As ServiceContext = getServiceContext(profile)
    Dim querySvc As New Intuit.Ipp.QueryFilter.QueryService(Of Term)(context)

    Return (From c As Term In querySvc Select c).ToList()

  End Function
  ''' <summary>
  ''' Returns Nothing for a Nothing profile; otherwise it queries with the service type fixed to
  ''' QBO.
  ''' </summary>
  Public Shared Function getTermList(ByVal _ippRealmOAuthProfile As IppRealmOAuthProfile) As List(Of Term)
    If _ippRealmOAuthProfile Is Nothing Then
      Return Nothing
    End If

    Dim consumerKey As String = System.Configuration.ConfigurationSettings.AppSettings("consumerKey")
    Dim consumerSecret As String = System.Configuration.ConfigurationSettings.AppSettings("consumerSecret")
    Dim qboReqVal As New OAuthRequestValidator(_ippRealmOAuthProfile.accessToken, _ippRealmOAuthProfile.accessSecret, consumerKey, consumerSecret)

    Dim context As New ServiceContext(_ippRealmOAuthProfile.realmId, Intuit.Ipp.Core.IntuitServicesType.QBO, qboReqVal)
    Dim querySvc As New Intuit.Ipp.QueryFilter.QueryService(Of Term)(context)

    Return (From c As Term In querySvc Select c).ToList()

  End Function
  ''' <summary>
  ''' Only a RestProfile overload exists for departments, so IppRealmOAuthProfile callers cannot
  ''' fetch them through this class.
  ''' </summary>
  Public Shared Function getDepartmentList(ByVal profile As RestProfile) As List(Of Department)

    Dim context As ServiceContext = getServiceContext(profile)
    Dim querySvc As New Intuit.Ipp.QueryFilter.QueryService(Of Department)(context)

    Return (From c As Department In querySvc Select c).ToList()

  End Function

  ''' <summary>
  ''' Runs the vendor query through getServiceContext, so it needs the same valid profile tokens and
  ''' cast DataSource as the other RestProfile overloads.
  ''' </summary>
  Public Shared Function getVendorList(ByVal profile As RestProfile) As List(Of Vendor)

    Dim context As ServiceContext = getServiceContext(profile)
    Dim querySvc As New Intuit.Ipp.QueryFilter.QueryService(Of Vendor)(context)

    Return (From v As Vendor In querySvc Select v).ToList()

  End Function
  ''' <summary>
  ''' Bills are fetched only through a RestProfile; the query runs when ToList is called.
  ''' </summary>
  Public Shared Function getBillList(ByVal profile As RestProfile) As List(Of Bill)

    Dim context As ServiceContext = getServiceContext(profile)
    Dim querySvc As New Intuit.Ipp.QueryFilter.QueryService(Of Bill)(context)

    Return (From c As Bill In querySvc Select c).ToList()

  End Function
  Public Shared Function getPaymentMethodList(ByVal profile As RestProfile) As List(Of PaymentMethod)

    Dim context As ServiceContext = getServiceContext(profile)
    Dim querySvc As New Intuit.Ipp.QueryFilter.QueryService(Of PaymentMethod)(context)

    Return (From c As PaymentMethod In querySvc Select c).ToList()

  End Function
  Public Shared Function getCreditMemoList(ByVal profile As RestProfile) As List(Of CreditMemo)

    Dim context As ServiceContext = getServiceContext(profile)
    Dim querySvc As New Intuit.Ipp.QueryFilter.QueryService(Of CreditMemo)(context)

    Return (From c As CreditMemo In querySvc Select c).ToList()

  End Function
  ''' <summary>
  ''' Same RestProfile pattern; every matching invoice the query service returns is copied into the
  ''' list.
  ''' </summary>
  Public Shared Function getInvoiceList(ByVal profile As RestProfile) As List(Of Invoice)

    Dim context As ServiceContext = getServiceContext(profile)
    Dim querySvc As New Intuit.Ipp.QueryFilter.QueryService(Of Invoice)(context)

    Return (From c As Invoice In querySvc Select c).ToList()

  End Function
  Public Shared Function getSalesReceiptList(ByVal profile As RestProfile) As List(Of SalesReceipt)

    Dim context As ServiceContext = getServiceContext(profile)
    Dim querySvc As New Intuit.Ipp.QueryFilter.QueryService(Of SalesReceipt)(context)

    Return (From c As SalesReceipt In querySvc Select c).ToList()

  End Function
  Public Shared Function getAccountList(ByVal profile As RestProfile) As List(Of Account)

    Dim context As ServiceContext = getServiceContext(profile)
    Dim querySvc As New Intuit.Ipp.QueryFilter.QueryService(Of Account)(context)

    Return (From c As Account In querySvc Select c).ToList()

  End Function
  ''' <summary>
  ''' Returns Nothing for a Nothing profile. An empty realmId or token is not checked here and is
  ''' left for the service to reject.
  ''' </summary>
  Public Shared Function getAccountList(ByVal _ippRealmOAuthProfile As IppRealmOAuthProfile) As List(Of Account)
    If _ippRealmOAuthProfile Is Nothing Then
      Return Nothing
    End If

    Dim consumerKey As String = System.Configuration.ConfigurationSettings.AppSettings("consumerKey")
    Dim consumerSecret As String = System.Configuration.ConfigurationSettings.AppSettings("consumerSecret")
    Dim qboReqVal As New OAuthRequestValidator(_ippRealmOAuthProfile.accessToken, _ippRealmOAuthProfile.accessSecret, consumerKey, consumerSecret)

    Dim context As New ServiceContext(_ippRealmOAuthProfile.realmId, Intuit.Ipp.Core.IntuitServicesType.QBO, qboReqVal)
    Dim service As New Intuit.Ipp.DataService.DataService(context)
    Dim querySvc As New Intuit.Ipp.QueryFilter.QueryService(Of Account)(context)

    Return (From c As Account In querySvc Select c).ToList()

  End Function
  Public Shared Function getItemList(ByVal profile As RestProfile) As List(Of Item)

    Dim context As ServiceContext = getServiceContext(profile)
    Dim querySvc As New Intuit.Ipp.QueryFilter.QueryService(Of Item)(context)

    Return (From i As Item In querySvc Select i).ToList()

  End Function
  ''' <summary>
  ''' Same guarded QBO pattern as getAccountList, applied to items.
  ''' </summary>
  Public Shared Function getItemList(ByVal _ippRealmOAuthProfile As IppRealmOAuthProfile) As List(Of Item)
    If _ippRealmOAuthProfile Is Nothing Then
      Return Nothing
    End If

    Dim consumerKey As String = System.Configuration.ConfigurationSettings.AppSettings("consumerKey")
    Dim consumerSecret As String = System.Configuration.ConfigurationSettings.AppSettings("consumerSecret")
    Dim qboReqVal As New OAuthRequestValidator(_ippRealmOAuthProfile.accessToken, _ippRealmOAuthProfile.accessSecret, consumerKey, consumerSecret)

    Dim context As New ServiceContext(_ippRealmOAuthProfile.realmId, Intuit.Ipp.Core.IntuitServicesType.QBO, qboReqVal)
    Dim service As New Intuit.Ipp.DataService.DataService(context)
    Dim querySvc As New Intuit.Ipp.QueryFilter.QueryService(Of Item)(context)

    Return (From c As Item In querySvc Select c).ToList()

  End Function

  ''' <summary>
  ''' The result is a list even though a realm is usually queried for its own company record;
  ''' callers read the entries they need.
  ''' </summary>
  Public Shared Function getCompanyList(ByVal profile As RestProfile) As List(Of Company)

    Dim context As ServiceContext = getServiceContext(profile)
    Dim querySvc As New Intuit.Ipp.QueryFilter.QueryService(Of Company)(context)

    Return (From i As Company In querySvc Select i).ToList()

  End Function
  ''' <summary>
  ''' Returns Nothing for a Nothing profile; otherwise it queries company records with the service
  ''' type fixed to QBO.
  ''' </summary>
  Public Shared Function getCompanyList(ByVal _ippRealmOAuthProfile As IppRealmOAuthProfile) As List(Of Company)
    If _ippRealmOAuthProfile Is Nothing Then
      Return Nothing
    End If

    Dim consumerKey As String = System.Configuration.ConfigurationSettings.AppSettings("consumerKey")
    Dim consumerSecret As String = System.Configuration.ConfigurationSettings.AppSettings("consumerSecret")
    Dim qboReqVal As New OAuthRequestValidator(_ippRealmOAuthProfile.accessToken, _ippRealmOAuthProfile.accessSecret, consumerKey, consumerSecret)

    Dim context As New ServiceContext(_ippRealmOAuthProfile.realmId, Intuit.Ipp.Core.IntuitServicesType.QBO, qboReqVal)
    Dim service As New Intuit.Ipp.DataService.DataService(context)
    Dim querySvc As New Intuit.Ipp.QueryFilter.QueryService(Of Company)(context)

    Return (From c As Company In querySvc Select c).ToList()

  End Function
  ''' <summary>
  ''' Only a RestProfile overload exists for tax codes.
  ''' </summary>
  Public Shared Function getTaxCodeList(ByVal profile As RestProfile) As List(Of TaxCode)

    Dim context As ServiceContext = getServiceContext(profile)
    Dim querySvc As New Intuit.Ipp.QueryFilter.QueryService(Of TaxCode)(context)

    Return (From i As TaxCode In querySvc Select i).ToList()

  End Function

  Public Shared Function getPreferencesList(ByVal profile As RestProfile) As List(Of Preferences)

    Dim context As ServiceContext = getServiceContext(profile)
    Dim querySvc As New Intuit.Ipp.QueryFilter.QueryService(Of Preferences)(context)

    Return (From i As Preferences In querySvc Select i).ToList()

  End Function
  ''' <summary>
  ''' Returns Nothing for a Nothing profile. The preferences query follows the same fixed-QBO
  ''' context as the other IppRealmOAuthProfile overloads.
  ''' </summary>
  Public Shared Function getPreferencesList(ByVal _ippRealmOAuthProfile As IppRealmOAuthProfile) As List(Of Preferences)


    If _ippRealmOAuthProfile Is Nothing Then
      Return Nothing
    End If

    Dim consumerKey As String = System.Configuration.ConfigurationSettings.AppSettings("consumerKey")
    Dim consumerSecret As String = System.Configuration.ConfigurationSettings.AppSettings("consumerSecret")
    Dim qboReqVal As New OAuthRequestValidator(_ippRealmOAuthProfile.accessToken, _ippRealmOAuthProfile.accessSecret, consumerKey, consumerSecret)

    Dim context As New ServiceContext(_ippRealmOAuthProfile.realmId, Intuit.Ipp.Core.IntuitServicesType.QBO, qboReqVal)
    Dim service As New Intuit.Ipp.DataService.DataService(context)
    Dim querySvc As New Intuit.Ipp.QueryFilter.QueryService(Of Preferences)(context)

    Return (From c As Preferences In querySvc Select c).ToList()

  End Function


  ''' <summary>
  ''' Reports whether both consumer settings are present and non-empty. A missing setting makes
  ''' ToString throw, and the Catch turns that into False.
  ''' </summary>
  Public Shared Function appTokensSet() As Boolean
    Try
      Dim consumerKey As String = System.Configuration.ConfigurationSettings.AppSettings("consumerKey").ToString()
      Dim consumerSecret As String = System.Configuration.ConfigurationSettings.AppSettings("consumerSecret").ToString()
      ' The If yields 1 or 0 and the comparison turns it into a Boolean; for example, key "abc"
      ' with secret "" gives 0, so False.
      Return If(consumerKey.Length > 0 AndAlso consumerSecret.Length > 0, 1, 0) <> 0
    Catch
      Return False
    End Try
  End Function

End Class
