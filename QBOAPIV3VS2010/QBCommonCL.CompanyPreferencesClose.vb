Imports System.IO
Imports System.Web
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.Exception


Partial Public Class QBCommonCL



  Public Function CompanyQuerySub(Optional ByRef pOutCompanyRetList As List(Of Company) = Nothing, _
                                  Optional ByRef pOutCompanyRet As Company = Nothing, _
                                  Optional ByRef pOutCompanyName As String = "", _
                            Optional ByRef pOutCompanyInfoRet As CompanyInfo = Nothing, _
                                  Optional ByRef pOutCompanyInfoRetList As List(Of CompanyInfo) = Nothing, _
                                  Optional ByRef pOutReason As String = "") As Boolean
    On Error GoTo ErrHandler
    QBCompanyName = ""


    pOutCompanyInfoRet = Nothing
    pOutCompanyInfoRetList = Nothing
    If QBOpen("", True, False, "", False, True, "XML", pOutReason) Then



      CompanyRetList = QBAPIV3Cl.QBAPICompanyQuerySub(Nothing, Nothing, pOutReason)

      pOutCompanyRetList = CompanyRetList
      If ((CompanyRetList Is Nothing) OrElse (CompanyRetList.Count <= 0)) = False Then

        CompanyQuerySub = True

      End If
      If CompanyQuerySub Then

        pOutCompanyRet = QBGetCompanyRet(CompanyRetList, pOutCompanyName, pOutReason)
        QBCompanyName = pOutCompanyName

        pOutCompanyInfoRetList = QBAPIV3Cl.QBAPICompanyInfoQuerySub(Nothing, Nothing, pOutReason)
        Dim z As List(Of CompanyInfo) = pOutCompanyInfoRetList
        Const cComInf As String = ""
        If aIsNothingOrEmpty(z, cComInf) = False Then
          pOutCompanyInfoRet = pOutCompanyInfoRetList(0)
        End If

      End If
    End If

ExitRoutine:
    fnDebug("Company Query Sub Exit " & CompanyQuerySub & " " & pOutReason & _
            " RealmId=" & QBAPIV3Cl.TheRealmID, 5, False, True, True, False, False)

    Exit Function

ErrHandler:
    Ern = Err.Number
    Erd = Err.Description
    Msg = "Company Query SubErr " & Ern & " hex(" & Hex$(Ern) & ") " & Erd
    If DoingQBOE Then
      Msg = Msg & " QuickBooks Online=" & cAppName & " ValmeNex 80507746"
    End If
    fnDebug(Msg & "--" & QBAPIV3Cl.QBCountry, 5, False, True, True, False, False)
    If MyTesting Then
      Stop
      NotUsingQB = True
      Return False
    End If
    pOutReason = Msg
    Resume ExitRoutine

  End Function
  Private Function QBAPIPreferencesQuerySubNotUsed( _
                   Optional ByVal pName As String = Nothing, _
          Optional ByVal pId As String = Nothing, _
          Optional ByRef pOutReason As String = "") As List(Of Preferences)
    Dim aId As String
    aId = pId
    Dim aSQL As String = Nothing
    QBAPIPreferencesQuerySubNotUsed = New List(Of Preferences)

    Dim aService = New QueryService(Of Preferences)(theContext)
    Dim aReturnList As Object = Nothing
    Dim aller As Object = Nothing
    pOutReason = ""
    Try

      If Not String.IsNullOrEmpty(pId) Then
        aSQL = "SELECT * FROM Preferences WHERE Id = '" & pId.Replace("'", "\'") & "' MaxResults 2"
        GoTo GetIt
      End If

      If Not String.IsNullOrEmpty(pName) Then
        aSQL = "SELECT * FROM Preferences WHERE Name = '" & pName.Replace("'", "\'") & "' "

        aSQL = aSQL & " MaxResults 2"
        GoTo GetIt
      End If

      If String.IsNullOrEmpty(pName) AndAlso String.IsNullOrEmpty(pId) Then

        aSQL = "SELECT * FROM Preferences "
        aReturnList = aService.ExecuteIdsQuery(aSQL)
        If ThisIsAWebApp Then
          QBAPIPreferencesQuerySubNotUsed = RestHelper.getPreferencesList(RestProfile.GetRestProfile)

        Else

          QBAPIPreferencesQuerySubNotUsed = RestHelper.getPreferencesList(_IppRealmOAuthProfile)

        End If

        Return QBAPIPreferencesQuerySubNotUsed
      End If

    Catch exp As Exception
      pOutReason = pOutReason & "abapi Preferences query failed " & exp.Message


      Return QBAPIPreferencesQuerySubNotUsed


    End Try


GetIt:
    Try
      Dim firstOrdefault As Preferences = aService.ExecuteIdsQuery(aSQL).FirstOrDefault()

      If firstOrdefault IsNot Nothing Then
        QBAPIPreferencesQuerySubNotUsed.Add(firstOrdefault)
      End If
    Catch exp As Exception
      pOutReason = pOutReason & Convert.ToString("abapi Preferences query failed " & exp.Message & " SQL=") & aSQL
    End Try

    Return QBAPIPreferencesQuerySubNotUsed
  End Function
  Public Function GetQBPreferences(Optional ByRef pOutReason As String = "") As Boolean

    On Error GoTo ErrHandler
    pOutReason = ""
    PreferencesRet = Nothing
    If ProdPathGlobal = "" Then ProdPathGlobal = ProdPath
    Dim aPreferencesRetLst = QBAPIV3Cl.QBAPIPreferencesQuerySub(Nothing, Nothing, pOutReason)
    If ((aPreferencesRetLst Is Nothing) OrElse _
        (aPreferencesRetLst.Count <= 0) OrElse _
           (QBAPIV3Cl.ThePreferences Is Nothing)) = False Then


      GetQBPreferences = True

    End If

    PreferencesRet = QBAPIV3Cl.ThePreferences

ExitRoutine:
    fnDebug("Get QuickBooks Preferences Exit " & GetQBPreferences & " " & pOutReason & " Can do CC=" & bCanDoCC & _
            " RealmId=" & QBAPIV3Cl.TheRealmID, 5, False, True, True, False, False)
    Exit Function
ErrHandler:
    Ern = Err.Number
    Erd = Err.Description


    Msg = "Get QuickBooks Preferences Err=" & Ern & " " & Erd
    If MyTesting Then Stop : Resume
    If Ern = 438 Or Ern = qbErrNotInVer Then Resume Next
    pOutReason = Msg
    DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)

    Resume ExitRoutine

  End Function
  Public Sub QBClose(Optional ByVal pDeleteProfileFile As Boolean = False, Optional ByRef pOutReason As String = "")
    Dim aPath As String = ""

    On Error GoTo ErrHandler
    pOutReason = ""


    fnDebug("QuickBooks Close Entered Profile FFn=" & QBAPIV3Cl.OAuthProfileFFn & _
            " delete=" & pDeleteProfileFile, 5, False, True, True, False, False)
    If (pDeleteProfileFile) AndAlso (QBAPIV3Cl.OAuthProfileFFn <> "") AndAlso _
        (File.Exists(QBAPIV3Cl.OAuthProfileFFn)) Then
      Kill(QBAPIV3Cl.OAuthProfileFFn)
      fnDebug("QuickBooks Close Profile deleted " & QBAPIV3Cl.OAuthProfileFFn, 5, False, True, True, False, False)

    End If
ClearContext:
    On Error Resume Next
    theContext = Nothing
    TheDataService = Nothing
    QBAPIV3Cl.theContext = Nothing
    QBAPIV3Cl.TheDataService = Nothing
    QBAPIV3Cl.OAuthProfileFFn = ""
    QBAPIV3Cl.OAuthProfileFn = ""

    _IppOauthDeEncrytedRealmProfileStr = ""
    QBAPIV3Cl._IppOauthDeEncrytedRealmProfileStr = ""
    _IppRealmOAuthProfile = Nothing
    QBAPIV3Cl._ippRealmOAuthProfile = _IppRealmOAuthProfile
    QBCompanyName = ""
    aQB.ClearAll()
ExitRoutine:
    fnDebug("QuickBooks Close Exit " & pDeleteProfileFile, 5, False, True, True, False, False)
    QBOpened = False
    Exit Sub

ErrHandler:

    Ern = Err.Number
    Erd = Err.Description
    pOutReason = "QuickBooks Close Err=" & Ern & " " & Erd
    If MyTesting Then
      L = 0
      Stop
      If L = 0 Then Resume
      If L = 1 Then Exit Sub
      If L = 2 Then
        Resume Next
      End If
    End If
    fnDebug(pOutReason, 5, False, True, True, False, False)
    Resume ClearContext

  End Sub

  Public Sub ParseCompanyQueryRs(ByRef ResponseMsgSet As Company, ByRef Country As String, Optional ByRef pOutReason As String = "")
    Dim i As Short
    Dim aResponse As Object
    fnDebug("Parse Company QueryRs Entered ", 5, False, True, True, False, False)
    '  Collect and consolidate the results of the response
    On Error GoTo ErrHandler

    If (ResponseMsgSet Is Nothing) Then Exit Sub
    Dim aResponseList As List(Of Object) = Nothing

    If (aResponseList Is Nothing) Then Exit Sub

    For i = 0 To aResponseList.Count - 1

      If aResponse.StatusCode = 0 Then

        If aResponse.Detail Is Nothing = False Then


          CompanyRet = DirectCast(aResponse.Detail, Company)

          ParseCompanyRet(CompanyRet, Country)


        End If

      End If
    Next

ExitRoutine:
    Exit Sub
ErrHandler:
    Ern = Err.Number
    Erd = Err.Description
    Msg = "Parse Company Query Sub Err=" & Ern & " " & Erd
    If MyTesting Then Stop : Resume
    pOutReason = Msg
    DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
  End Sub
  Public Sub ParseCompanyRet(ByRef pCompanyRet As Company, ByRef Country As String, Optional ByRef pOutReason As String = "")

    Const cAppCode As String = "PCR"
    fnDebug("Parse Company Ret Entered ", 5, False, True, True, False, False)
    WhereAt = cAppCode & ", Enter "

    Const cAppName As String = "Report Get Company Settings"

    On Error GoTo ErrHandler
    If (pCompanyRet Is Nothing) Then Exit Sub

    If pCompanyRet.CompanyName Is Nothing Then
    Else
      QBCompanyName = pCompanyRet.CompanyName
    End If

    WhereAt = cAppCode & ", Before Cust ar"

    If pCompanyRet.LegalName Is Nothing Then
    Else
      CompanyLegalName = pCompanyRet.LegalName
    End If


    WhereAt = cAppCode & ", Line "

    If (pCompanyRet.CompanyAddr Is Nothing) = False Then


      If pCompanyRet.CompanyAddr.Line1 Is Nothing Then
      Else
        CompanyAddr1 = pCompanyRet.CompanyAddr.Line1
      End If

      If pCompanyRet.CompanyAddr.Line2 Is Nothing Then
      Else
        CompanyAddr2 = pCompanyRet.CompanyAddr.Line2
      End If

      If pCompanyRet.CompanyAddr.Line3 Is Nothing Then
      Else
        CompanyAddr3 = pCompanyRet.CompanyAddr.Line3
      End If

      If pCompanyRet.CompanyAddr.Line4 Is Nothing Then
      Else
        CompanyAddr4 = pCompanyRet.CompanyAddr.Line4
      End If

      If pCompanyRet.CompanyAddr.City Is Nothing Then
      Else
        CompanyCity = pCompanyRet.CompanyAddr.City
      End If


      On Error Resume Next

      CompanyState = ""

      CompanyState = pCompanyRet.CompanyAddr.CountrySubDivisionCode
      On Error GoTo ErrHandler


      If pCompanyRet.CompanyAddr.PostalCode Is Nothing Then
      Else
        CompanyPostalCode = pCompanyRet.CompanyAddr.PostalCode
      End If

      If pCompanyRet.CompanyAddr.Country Is Nothing Then
      Else

        CompanyCountry = pCompanyRet.CompanyAddr.Country
      End If

    End If
    WhereAt = cAppCode & ", Legal Line "

    If (pCompanyRet.LegalAddr Is Nothing) = False Then


      If pCompanyRet.LegalAddr.Line1 Is Nothing Then
      Else
        CompanyLegalAddr1 = pCompanyRet.LegalAddr.Line1
      End If

      If pCompanyRet.LegalAddr.Line2 Is Nothing Then
      Else
        CompanyLegalAddr2 = pCompanyRet.LegalAddr.Line2
      End If

      If pCompanyRet.LegalAddr.Line3 Is Nothing Then
      Else
        CompanyLegalAddr3 = pCompanyRet.LegalAddr.Line3
      End If

      If pCompanyRet.LegalAddr.Line4 Is Nothing Then
      Else
        CompanyLegalAddr4 = pCompanyRet.LegalAddr.Line4
      End If

      If pCompanyRet.LegalAddr.City Is Nothing Then
      Else
        CompanyLegalCity = pCompanyRet.LegalAddr.City
      End If
      CompanyLegalProvince = ""
      CompanyLegalState = ""

      On Error Resume Next
      QBGetVal(pCompanyRet.LegalAddr.CountrySubDivisionCode, CompanyLegalState, False, False, False)

      On Error GoTo ErrHandler

      CompanyLegalProvince = CompanyLegalState

      If pCompanyRet.LegalAddr.PostalCode Is Nothing Then
      Else
        CompanyLegalPostalCode = pCompanyRet.LegalAddr.PostalCode
      End If
      Dim tmpCountry As String
      If pCompanyRet.LegalAddr.Country Is Nothing Then
      Else
        tmpCountry = pCompanyRet.LegalAddr.Country
      End If

    End If
    WhereAt = cAppCode & ", Line For Cust "

    If (pCompanyRet.CompanyAddr Is Nothing) = False Then


      Dim CustAr1 As String
      Dim CustAr2 As String
      Dim CustAr3 As String
      Dim CustAr4 As String
      Dim CustCity As String
      Dim CustTheCountrySubDivisionCode As String
      Dim CustCountry As String
      Dim CustPostalCode As String
      If pCompanyRet.CompanyAddr.Line1 Is Nothing Then
      Else
        CustAr1 = pCompanyRet.CompanyAddr.Line1
      End If

      If pCompanyRet.CompanyAddr.Line2 Is Nothing Then
      Else
        CustAr2 = pCompanyRet.CompanyAddr.Line2
      End If

      If pCompanyRet.CompanyAddr.Line3 Is Nothing Then
      Else
        CustAr3 = pCompanyRet.CompanyAddr.Line3
      End If

      If pCompanyRet.CompanyAddr.Line4 Is Nothing Then
      Else
        CustAr4 = pCompanyRet.CompanyAddr.Line4
      End If

      If pCompanyRet.CompanyAddr.City Is Nothing Then
      Else
        CustCity = pCompanyRet.CompanyAddr.City
      End If

      If DoingQBOE Then
      Else
        CustTheCountrySubDivisionCode = ""

        On Error Resume Next
        QBGetVal(pCompanyRet.CompanyAddr.CountrySubDivisionCode, CustTheCountrySubDivisionCode, False, False, False)

        On Error GoTo ErrHandler
      End If


      If pCompanyRet.CompanyAddr.PostalCode Is Nothing Then
      Else
        CustPostalCode = pCompanyRet.CompanyAddr.PostalCode
      End If


      If pCompanyRet.CompanyAddr.Country Is Nothing Then
      Else
        CustCountry = pCompanyRet.CompanyAddr.Country
      End If

    End If
    WhereAt = cAppCode & ", Phone "
    If pCompanyRet.PrimaryPhone Is Nothing Then
    Else
      CompanyPhone = pCompanyRet.PrimaryPhone.FreeFormNumber
    End If

    If pCompanyRet.Fax Is Nothing Then
    Else
      CompanyFax = pCompanyRet.Fax.FreeFormNumber

    End If


    If pCompanyRet.Email Is Nothing Then
    Else
      CompanyEmail = pCompanyRet.Email.Address
    End If

    Dim strCompanyEmail As String
    If pCompanyRet.Email Is Nothing = False Then
      strCompanyEmail = ""
      strCompanyEmail = pCompanyRet.Email.Address


    End If
    Dim strCompanyWebSite As String
    If pCompanyRet.WebSite Is Nothing = False Then
      strCompanyWebSite = ""
      strCompanyWebSite = pCompanyRet.WebSite.URI.ToString


    End If


    If QBAPIV3Cl.QBCountry = "CA" Then
    End If
    If QBAPIV3Cl.QBCountry = "US" Then


      If pCompanyRet.EmployerId Is Nothing Then
      Else
        Dim tmpQBCanString As String
        tmpQBCanString = pCompanyRet.EmployerId
      End If

    End If


    WhereAt = cAppCode & ", Data Ext "

ExitRoutine:
    fnDebug("Parse Company Ret Exit", 5, False, True, True, False, False)

    Exit Sub


ErrHandler:

    Ern = Err.Number
    Erd = Err.Description
    Msg = "Parse Company Ret Err=" & Ern & " " & Erd & " " & WhereAt
    If MyTesting Then
      If Ern = 438 Or Ern = qbErrNotInVer Then Resume Next
      Stop
      Resume
    End If
    If Ern = 438 Or Ern = qbErrNotInVer Then Resume Next
    pOutReason = Msg
    DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)

  End Sub

End Class
