' Fills a QuickBooks Online Vendor object from flat string parameters and, in QBAPIVendorAddSubXX,
' adds it through the shared data service. QBAPIVendorAddSubXX clears its outputs and runs
' QBAPIHouseKeeper only when the shared theContext is Nothing. It then lets
' QBAPIVendorAddModCommonSub copy the inputs into a new Vendor, calls Add, and turns any
' IdsException detail into pOutReason. QBAPIVendorAddModCommonSub is also used by
' QBAPIVendorAddSub and QBAPIVendorModSub. It sends nothing itself except a terms lookup, and
' reports through its Boolean result and pOutReason. These routines share class-level state:
' theContext, TheDataService, the WhereAt progress marker and the error fields Ern and Erd.
Imports System.Web
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.LinqExtender

Imports Intuit.Ipp.QueryFilter

Imports Intuit.Ipp.Utility
Imports System.Web.ApplicationServices

Imports DevDefined.OAuth.Consumer
Imports DevDefined.OAuth.Framework
Imports DevDefined.OAuth.Provider

Partial Public Class QBAPIV3Cl
    Private Shared n As Integer
    Private Shared r As Integer


    ''' <summary>
    ''' Returns True only when Add hands back a non-Nothing vendor. Every False path leaves
    ''' pOutvendor Nothing. A failed fill or a thrown Add also leaves a reason in pOutReason.
    ''' </summary>
    Public Shared Function QBAPIVendorAddSubXX(ByRef pOutvendor As Intuit.Ipp.Data.Vendor, _
pName As String, _
Optional pLName As String = Nothing, _
Optional pFName As String = Nothing, _
Optional pMName As String = Nothing, _
Optional pCompany As String = Nothing, _
Optional pParent As String = Nothing, _
Optional pParentId As String = Nothing, _
Optional pPhone As String = Nothing, _
Optional pPhoneAlt As String = Nothing, _
Optional pPhoneMobile As String = Nothing, _
Optional pPhonePager As String = Nothing, _
Optional pFax As String = Nothing, _
Optional pBAddrAR() As String = Nothing, _
Optional pOAddrAR() As String = Nothing, _
Optional pEmail As String = Nothing, _
Optional pWeb As String = Nothing, _
Optional pActive As String = Nothing, _
Optional pContact As String = Nothing, _
Optional pContactAlt As String = Nothing, _
Optional TaxCode As String = Nothing, _
Optional TaxCodeId As String = Nothing, _
Optional pTaxNumber As String = Nothing, _
Optional pNotes As String = Nothing, _
Optional pAccntNo As String = Nothing, _
Optional pTerms As String = Nothing, _
Optional pTermsId As String = Nothing, _
Optional p1099str As String = "", _
Optional pSparse As Boolean = True, _
Optional ByRef pOutReason As String = ""
            ) As Boolean
        Dim IsItOK = False

        Dim realm As String
        Dim theQBODataService As DataService = Nothing
        Dim theQBOContext As ServiceContext = Nothing
        Dim RetryCounter As Integer = 0
        Dim theAction As String
        Dim theProg As String
        Dim where_action As String

        Dim DBilAddr As System.Text.StringBuilder
        Dim myVendor As New Intuit.Ipp.Data.Vendor
        Dim lRealmId As String = ""
        Dim lAccessToken = ""
        Dim lAccessTokenSecret = ""
        Dim lConsumerKey = ""
        Dim lConsumerSecret As String = ""

        realm = GetMyRestProfile.RealmId

        ' Set Global version of OPTIONAL RETURN VARIABLE
        pOutReason = ""
        ' Both outputs are reset first, so an early exit never leaves a vendor or reason from an
        ' earlier call in the caller's variables.
        pOutvendor = Nothing

        ' HouseKeeper stuff
        If theContext Is Nothing Then
            Dim MyDebug = False
            Dim ResMsg = ""
            ' Housekeeping runs only when no shared context exists yet. Its message goes to the
            ' local ResMsg, so on failure the caller gets False with pOutReason still empty.
            If Not QBAPIHouseKeeper(lRealmId, lAccessToken, lAccessTokenSecret, lConsumerKey, lConsumerSecret, theQBOContext, theQBODataService, MyDebug, Nothing, ResMsg) Then
                QBAPIVendorAddSubXX = IsItOK
                Exit Function
            End If
        End If

        ' The common routine sets these flags again. It stores pSparse in sparse and always sets
        ' sparseSpecified to True.
        myVendor.sparse = pSparse
        myVendor.sparseSpecified = pSparse

        ' Display name and print-on-check name are passed as empty strings and
        ' pUseDisplayNameOnChecks as False. The positions left blank between commas take the
        ' common routine's defaults, so payment method, delivery method, organization and bill
        ' rate keep those defaults here.
        If Not QBAPIVendorAddModCommonSub(myVendor, pName, pLName, pFName, pMName, "", "", "", False, "", _
            pCompany, pParent, pParentId, pPhone, pPhoneAlt, pPhonePager, _
            pPhoneMobile, pFax, pBAddrAR, pEmail, pWeb, pActive, _
            pContact, pContactAlt, _
            TaxCode, TaxCodeId, , pNotes, , , , pTerms, pTermsId, _
            , pTaxNumber, pAccntNo, p1099str, , , pSparse, pOutReason) Then
            pOutReason = " Add/Mod failed " + pOutReason
            QBAPIVendorAddSubXX = IsItOK
            Exit Function
        End If

        Try
            ' Add runs on the shared TheDataService. Success is judged only by a non-Nothing
            ' result.
            pOutvendor = TheDataService.Add(myVendor)

            IsItOK = Not (pOutvendor Is Nothing)
        Catch ex As Exception
            Dim MyErMsg = ""
            ' SDK failures arrive wrapped, with the IdsException as the InnerException. pOutReason
            ' becomes the outer message, then the IdsException message and the first inner error's
            ' Detail, each on a new line.
            Dim AnidsEx As IdsException = TryCast(ex.InnerException, IdsException)
            If Not AnidsEx Is Nothing Then
                If Not AnidsEx.InnerExceptions Is Nothing Then
                    If AnidsEx.InnerExceptions.Count > 0 Then
                        MyErMsg = vbCrLf + AnidsEx.Message + vbCrLf + AnidsEx.InnerExceptions(0).Detail
                    End If
                End If
            End If
            pOutReason = Convert.ToString(" " + ex.Message) + MyErMsg
            QBAPIVendorAddSubXX = IsItOK
            Exit Function
        End Try

        QBAPIVendorAddSubXX = IsItOK

    End Function

    ''' <summary>
    ''' Copies the inputs onto pVendor; the only server call it makes is the terms lookup. Returns
    ''' True when every step was applied. An invalid active flag, an unknown terms name or a runtime
    ''' error gives False, with the cause in pOutReason.
    ''' </summary>
    Public Shared Function QBAPIVendorAddModCommonSub(ByRef pVendor As Intuit.Ipp.Data.Vendor, _
            pName As String, _
            Optional pLName As String = Nothing, _
            Optional pFName As String = Nothing, _
            Optional pMName As String = Nothing, _
            Optional pTitle As String = "", _
            Optional pSuffix As String = "", _
            Optional pDisplayName As String = "", _
            Optional pUseDisplayNameOnChecks As Boolean = False, _
            Optional pPrintOnName As String = "", _
            Optional pCompany As String = Nothing, _
            Optional pParent As String = Nothing, _
            Optional pParentId As String = Nothing, _
            Optional pPhone As String = Nothing, _
            Optional pPhoneAlt As String = Nothing, _
            Optional pPhonePager As String = Nothing, _
            Optional pPhoneMobile As String = Nothing, _
            Optional pFax As String = Nothing, _
            Optional pBAddrAR() As String = Nothing, _
            Optional pEmail As String = Nothing, _
            Optional pWeb As String = Nothing, _
            Optional pActive As String = Nothing, _
            Optional pContact As String = Nothing, _
            Optional pContactAlt As String = Nothing, _
            Optional pTaxCode As String = Nothing, _
            Optional pTaxCodeId As String = Nothing, _
            Optional pIsTaxableStr As String = "", _
    Optional pNotes As String = Nothing, _
    Optional pIsJob As Boolean = False, _
            Optional pPaymentMethod As String = Nothing, _
            Optional pPaymentMethodId As String = Nothing, _
            Optional pTerms As String = Nothing, _
            Optional pTermsId As String = Nothing, _
            Optional pDeliveryMethod As String = Nothing, _
    Optional pTaxNumber As String = Nothing, _
    Optional pAccntNo As String = Nothing, _
    Optional p1099Str As String = "", _
     Optional pIsOrginizationStr As String = "", _
     Optional pBillRateStr As String = "", _
     Optional pSparse As Boolean = False, _
     Optional ByRef pOutReason As String = ""
    ) As Boolean
        Dim it As String = Nothing
        Dim tTelephoneNumber As TelephoneNumber
        Dim tPhysicalAddress As PhysicalAddress
        Dim aBoole As Boolean
        Dim pPO As Boolean
        QBAPIVendorAddModCommonSub = False
        ' From here on, errors go to ErrHandler. The handler re-runs the failing statement once
        ' when the shared WhereAt marker ends in RESUME.
        On Error GoTo ErrHandler
        ' Set Global version of OPTIONAL RETURN VARIABLE
        pOutReason = ""

        ' most Common, required Header stuff
        QBSetVal(pVendor.DisplayName, pName, False, False, False, True, False)
        ' DisplayName and FullyQualifiedName are both taken from pName through QBSetVal.
        QBSetVal(pVendor.FullyQualifiedName, pName, False, False, False, True, False)
        pVendor.sparse = pSparse
        ' sparseSpecified is forced True, so the sparse value, including False, is always part of
        ' the serialized vendor.
        pVendor.sparseSpecified = True

        ' merge common pIn to Vendor
        pVendor.Title = pTitle
        pVendor.FamilyName = pLName
        pVendor.GivenName = pFName
        pVendor.MiddleName = pMName
        pVendor.Suffix = pSuffix
        pVendor.PrintOnCheckName = pPrintOnName
        pVendor.CompanyName = pCompany

        ' Organization is only set when an organization string is supplied. Otherwise Organization
        ' and OrganizationSpecified keep whatever the passed object already had.
        If aIsNotNil(pIsOrginizationStr) Then
            pVendor.Organization = aIsTrue(pIsOrginizationStr)
            pVendor.OrganizationSpecified = True
        End If
        tTelephoneNumber = New TelephoneNumber
        pVendor.PrimaryPhone = New TelephoneNumber
        ' Each phone object is replaced on every call, and the number is cut to its first 21
        ' characters. A 25-character input keeps 21; a shorter one is kept whole.
        pVendor.PrimaryPhone.FreeFormNumber = Left(pPhone, 21)
        pVendor.AlternatePhone = New TelephoneNumber
        pVendor.AlternatePhone.FreeFormNumber = Left(pPhoneAlt, 21)
        pVendor.Mobile = New TelephoneNumber
        pVendor.Mobile.FreeFormNumber = Left(pPhoneMobile, 21)
        pVendor.Fax = New TelephoneNumber
        pVendor.Fax.FreeFormNumber = Left(pFax, 21)
        ' The NLc, CRc, LFc and Tabc tokens in the notes become a real newline, carriage return,
        ' line feed and tab, replaced in that order.
        pNotes = Replace(Replace(Replace(Replace(pNotes, NLc, vbNewLine), CRc, vbCr), LFc, vbLf), Tabc, vbTab)

        If aIsNotNil(pWeb) Then
            pVendor.WebAddr = New WebSiteAddress
            ' Check for http:// prefix , and add if needed
            If Not (pWeb.ToLower.StartsWith("http://") OrElse pWeb.ToLower.StartsWith("https://")) Then
                pWeb = "http://" + pWeb
            End If
            pVendor.WebAddr.URI = pWeb
        End If
        tPhysicalAddress = New PhysicalAddress

        ' The bill address is only replaced when an address array is given. DoCommonAddr turns
        ' that array into the address object.
        If Not (pBAddrAR Is Nothing) Then pVendor.BillAddr = DoCommonAddr(pBAddrAR)
        pVendor.TaxIdentifier = pTaxNumber

        pVendor.AcctNum = pAccntNo

        If aIsNotNil(p1099Str) Then
            ' x1 compliant
            p1099Str = p1099Str.ToUpper
            ' After upper-casing, a value starting with T or Y, or exactly 1, counts as true. For
            ' example, yes gives True, while no, 0 or 10 give False. Vendor1099Specified then
            ' makes even False an explicit value.
            B = p1099Str.StartsWith("T") OrElse p1099Str.StartsWith("Y") OrElse p1099Str = "1"
            pVendor.Vendor1099 = B
            pVendor.Vendor1099Specified = True
        End If

        aIsNotNil(pBillRateStr)

        If Not (String.IsNullOrEmpty(pPaymentMethod) AndAlso _
                String.IsNullOrEmpty(pPaymentMethodId)) Then
            Dim PaymTypes As List(Of PaymentMethod)
            Dim Pmid As String
            Pmid = pPaymentMethodId
            PaymTypes = Nothing
            If String.IsNullOrEmpty(Pmid) Then PaymTypes = QBAPIPaymentMethodQuery(pPaymentMethod, theContext, Nothing)
            If Not PaymTypes Is Nothing Then
                If PaymTypes.Count = 1 Then Pmid = PaymTypes(0).Id
            End If

        End If

        If Not String.IsNullOrEmpty(pActive) Then
            ' Only the first letter decides. Active, Yes or True make the vendor active, and
            ' Inactive, No or False make it inactive. Anything else, e.g. maybe, ends the function
            ' with False before notes, terms and email are applied, and skips the exit log.
            it = pActive.ToUpper
            If it.StartsWith("A") OrElse it.StartsWith("Y") OrElse it.StartsWith("T") Then
                pVendor.Active = True
            ElseIf it.StartsWith("I") OrElse it.StartsWith("N") OrElse it.StartsWith("F") Then
                pVendor.Active = False
            Else
                pOutReason = "Invalid Active " + pActive
                Exit Function
            End If
        End If

        pVendor.Notes = pNotes

        ' need to get the id from string name
        Dim myPayTerm As Term
        Dim termID As String = Nothing
        'terms not avail on QBOA 
        Dim myQuery As String = Nothing
        Dim termsService As QueryService(Of Term)
        ' Terms are applied when either a name or an id is given. An id wins and skips the query.
        If Not (String.IsNullOrEmpty(pTerms) AndAlso String.IsNullOrEmpty(pTermsId)) Then
            'get the id from str..
            Dim PayTermAR() As String = Nothing
            Dim Pmid As String
            Pmid = pTermsId
            If String.IsNullOrEmpty(Pmid) Then
                WhereAt = "QBCMCS SELEECT "
                ' Single quotes in the name get a backslash for the query language, so Partner's
                ' terms becomes Partner\'s terms. MaxResults 1 keeps only the first match.
                myQuery = "SELECT * FROM Term WHERE Name = '" + pTerms.Replace("'", "\'") + "' MaxResults 1"
                termsService = New QueryService(Of Term)(theContext)

                ' Because this marker ends in RESUME, ErrHandler re-runs the failing query once.
                ' After that retry the marker ends in RETRIED, so a second failure goes to
                ' ExitHere instead.
                WhereAt = "QBCMCS TRY TERMS RESUME"
                myPayTerm = termsService.ExecuteIdsQuery(myQuery).FirstOrDefault
                ' Changing the marker after the query keeps later errors in this function from
                ' being retried.
                WhereAt = "QBCMCS TRY TERMS RESUME After"
                If myPayTerm Is Nothing Then
                    ' A name with no match returns False through ExitHere, so the reason is still
                    ' logged. AccntAp only adds text to the message.
                    pOutReason = "Terms not found in " + AccntAp + " terms=" + pTerms
                    GoTo ExitHere
                End If
                Pmid = myPayTerm.Id

            End If
            If Not String.IsNullOrEmpty(Pmid) Then
                pVendor.TermRef = New ReferenceType
                pVendor.TermRef.Value = Pmid
            End If
        End If


        ' An empty email leaves PrimaryEmailAddr as it was on the passed object.
        If Not String.IsNullOrEmpty(pEmail) Then
            Dim tPrimaryEmailAddr As New Intuit.Ipp.Data.EmailAddress
            tPrimaryEmailAddr.Address = pEmail
            pVendor.PrimaryEmailAddr = tPrimaryEmailAddr
        End If

        QBAPIVendorAddModCommonSub = True
ExitHere:
        ' Success, the terms-not-found case and handled errors all pass through here, so each is
        ' logged with its result and reason.
        fnDebug("QBAP Vendor Mod Common Sub exit " + CStr(QBAPIVendorAddModCommonSub) + " " + pOutReason, 5, False, True, True, False, False)

        Exit Function

ErrHandler:
        ' Ern and Erd are shared fields, so the last error number and text stay readable after the
        ' function returns.
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "QBAP Vendor Mod Common Sub Err=" + CStr(Ern) + " " + Erd
        ' With MyTesting set, Stop breaks into the debugger and Resume then re-runs the failing
        ' statement.
        If MyTesting Then
            Stop
            Resume
        End If
        If WhereAt IsNot Nothing AndAlso WhereAt.EndsWith("RESUME") Then
            WhereAt = WhereAt + " RETRIED"
            Resume
        End If
        ' Any other error returns through ExitHere with the function value still False.
        Resume ExitHere

    End Function


    ''' <summary>
    ''' Fills pVendor in the same way as QBAPIVendorAddModCommonSub but does its own housekeeping
    ''' check. It sets fewer fields (no fax, web, 1099, title or organization) and puts pContact
    ''' into AltContactName. It returns False only when housekeeping fails or the active flag is
    ''' invalid.
    ''' </summary>
    Public Shared Function QBAPIVendorAddModCommonSubOld(ByRef pVendor As Intuit.Ipp.Data.Vendor, _
            pName As String, _
            Optional pLName As String = Nothing, _
            Optional pFName As String = Nothing, _
            Optional pMName As String = Nothing, _
            Optional pCompany As String = Nothing, _
            Optional pParent As String = Nothing, _
            Optional pParentId As String = Nothing, _
            Optional pPhone As String = Nothing, _
            Optional pPhoneAlt As String = Nothing, _
            Optional pPhoneMobile As String = Nothing, _
            Optional pPhonePager As String = Nothing, _
            Optional pFax As String = Nothing, _
            Optional pBAddrAR() As String = Nothing, _
            Optional pOAddrAR() As String = Nothing, _
            Optional pEmail As String = Nothing, _
            Optional pWeb As String = Nothing, _
            Optional pActive As String = Nothing, _
            Optional pContact As String = Nothing, _
            Optional pContactAlt As String = Nothing, _
            Optional TaxCode As String = Nothing, _
            Optional TaxCodeId As String = Nothing, _
            Optional pNotes As String = Nothing, _
            Optional pTaxNumber As String = Nothing, _
            Optional pAccntNo As String = Nothing, _
            Optional pTerms As String = Nothing, _
            Optional pTermsId As String = Nothing, _
            Optional p1099 As Boolean = False, _
            Optional ByRef pOutReason As String = "" _
    ) As Boolean
        Dim IsItOK As Boolean = False

        Dim realm As String
        Dim theQBODataService As DataService = Nothing
        Dim theQBOContext As ServiceContext = Nothing
        Dim RetryCounter As Integer = 0
        Dim theAction As String
        Dim theProg As String
        Dim where_action As String

        Dim DBilAddr As System.Text.StringBuilder
        Dim lRealmId As String = ""
        Dim lAccessToken = ""
        Dim lAccessTokenSecret = ""
        Dim lConsumerKey = ""
        Dim lConsumerSecret As String = ""
        Dim tTelephoneNumber As TelephoneNumber
        Dim tPhysicalAddress As PhysicalAddress
        Dim thephonetext As String

        realm = GetMyRestProfile.RealmId

        ' HouseKeeper stuff
        If theContext Is Nothing Then
            Dim MyDebug = False
            Dim ResMsg = ""
            If Not QBAPIHouseKeeper(lRealmId, lAccessToken, lAccessTokenSecret, lConsumerKey, lConsumerSecret, theQBOContext, theQBODataService, MyDebug, Nothing, ResMsg) Then
                QBAPIVendorAddModCommonSubOld = IsItOK
                Exit Function
            End If
        End If

        ' most Common, required Header stuff
        pVendor.DisplayName = pName
        pVendor.FamilyName = pLName
        pVendor.GivenName = pFName
        pVendor.CompanyName = pCompany

        tTelephoneNumber = New TelephoneNumber
        pVendor.PrimaryPhone = New TelephoneNumber
        pVendor.PrimaryPhone.FreeFormNumber = Left(pPhone, 21)
        pVendor.AlternatePhone = New TelephoneNumber
        pVendor.AlternatePhone.FreeFormNumber = Left(pPhoneAlt, 21)
        pVendor.Mobile = New TelephoneNumber
        pVendor.Mobile.FreeFormNumber = Left(pPhoneMobile, 21)


        'don't send email in mod or add, just update if explicitly requested
        If Not String.IsNullOrEmpty(pEmail) Then
            Dim tPrimaryEmailAddr As New Intuit.Ipp.Data.EmailAddress
            tPrimaryEmailAddr.Address = pEmail
            pVendor.PrimaryEmailAddr = tPrimaryEmailAddr
        End If

        tPhysicalAddress = New Intuit.Ipp.Data.PhysicalAddress
        If Not (pBAddrAR Is Nothing) Then pVendor.BillAddr = DoCommonAddr(pBAddrAR)

        pVendor.TaxIdentifier = pTaxNumber

        pVendor.AcctNum = pAccntNo

        pVendor.Notes = pNotes

        Dim it As String = Nothing
        If Not String.IsNullOrEmpty(pActive) Then
            it = pActive.ToUpper
            If it.StartsWith("A") OrElse it.StartsWith("Y") OrElse it.StartsWith("T") Then
                pVendor.Active = True
            ElseIf it.StartsWith("I") OrElse it.StartsWith("N") OrElse it.StartsWith("F") Then
                pVendor.Active = False
            Else
                pOutReason = "Invalid Active " + pActive
                Exit Function
            End If
        End If

        pVendor.AltContactName = pContact

        ' need to get the id from string name
        Dim myPayTerm As Term
        Dim termID As String = Nothing
        'terms not avail on QBOA 
        Dim myQuery As String = Nothing
        Dim termsService As QueryService(Of Term)
        If Not (String.IsNullOrEmpty(pTerms) AndAlso String.IsNullOrEmpty(pTermsId)) Then
            'get the id from str..
            Dim PayTermAR() As String = Nothing
            Dim Pmid As String
            Pmid = pTermsId
            If String.IsNullOrEmpty(Pmid) Then
                myQuery = "SELECT * FROM Term WHERE Name = '" + pTerms.Replace("'", "\'") + "' MaxResults 1"

                termsService = New QueryService(Of Term)(theQBOContext)

                ' A failed query, or a name with no match (a Nothing myPayTerm makes the Id read
                ' throw), only records a reason. The function still returns True and leaves
                ' TermRef unset.
                Try
                    myPayTerm = termsService.ExecuteIdsQuery(myQuery).FirstOrDefault
                    Pmid = myPayTerm.Id
                Catch ex As Exception
                    pOutReason = " Vendor Terms query failed " + ex.Message
                End Try

            End If
            If Not String.IsNullOrEmpty(Pmid) Then
                pVendor.TermRef = New ReferenceType
                pVendor.TermRef.Value = Pmid
            End If
        End If

        IsItOK = True
        Return IsItOK
    End Function

    ''' <summary>
    ''' Creates a ReferenceType when pObj is Nothing, then sets its name through late binding. Any
    ''' object passed in must therefore expose a writable name member at run time. It always returns
    ''' True.
    ''' </summary>
    Public Shared Function QBSetValRN(ByRef pObj As Object, pDat As String, Optional ByRef pBlanksOK As Boolean = False, _
                                      Optional ByRef pOutReason As String = "") As Boolean

        If pObj Is Nothing Then
            pObj = New ReferenceType
        End If
        pObj.name = pDat

        Return True
    End Function


End Class
