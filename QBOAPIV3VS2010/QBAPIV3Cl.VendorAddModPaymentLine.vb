' Builds a receive-payment line and updates or adds QuickBooks Online vendors through the shared
' TheDataService. QBAPIReceivePaymentAddSubLine resolves an item and an optional class to ids,
' works out the amount, and appends one PaymentLineDetail line to the caller's list.
' QBAPIVendorModSub and QBAPIVendorAddSub fill a fresh Vendor with QBAPIVendorAddModCommonSub and
' then call Update or Add. QBAPIVendorModSubFromVendorObj instead sends a vendor the caller has
' already built. Each routine first runs QBAPIHouseKeeper when the shared theContext is Nothing,
' and reports through a Boolean result, ByRef outputs and pOutReason; the vendor routines also log
' their outcome through fnDebug.
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Web
Imports System.ComponentModel
Imports DevDefined.OAuth
Imports DevDefined.OAuth.Provider
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.LinqExtender
Imports System.Web.ApplicationServices
Imports System.Linq
Partial Public Class QBAPIV3Cl

    Private Shared StaticValue1 As Integer
    Private Shared StaticValue2 As Integer

    ''' <summary>
    ''' Returns True only after the line has been appended to lineAR. lineAR must already exist,
    ''' because a Nothing list makes Add throw and the outer Catch then returns False. pOutReason
    ''' doubles as a progress note, so after success it can still hold text such as Invoice Do Taxes
    ''' or a class lookup failure.
    ''' </summary>
    Public Shared Function QBAPIReceivePaymentAddSubLine(ByRef pItemObj As Intuit.Ipp.Data.Item, _
       ByRef lineAR As List(Of Intuit.Ipp.Data.Line), _
       ByVal pItemName As String, _
       Optional ByVal pItemId As String = Nothing, _
       Optional ByVal pDesc As String = Nothing, _
       Optional ByVal pUnitPrice As String = Nothing, _
       Optional ByVal pQty As String = Nothing, _
       Optional ByVal pAmt As String = Nothing, _
       Optional ByVal pRatePercentNotUsed As String = Nothing, _
       Optional ByVal pTaxCode As String = Nothing, _
       Optional ByVal pServiceDate As String = Nothing, _
       Optional ByVal pClass As String = Nothing, _
       Optional ByVal pClassID As String = Nothing, _
       Optional ByVal pMarkUpPercentBase As String = Nothing, _
       Optional ByVal pMarkUpValue As String = Nothing, _
       Optional ByVal pMarkUpPC As String = Nothing, _
       Optional ByVal pMarkUpPriceLevel As String = Nothing, _
       Optional ByRef pOutReason As String = "" _
    ) As Boolean


        'work in progress

        Dim WhereAmI As Integer = 0
        Dim myItemObj As Intuit.Ipp.Data.Item

        Dim myQSQL As String = ""
        Dim myRJ As String = "" 'debug
        Dim DidOK As Boolean = False
        Dim lRealmId As String = ""
        Dim lAccessToken As String = ""
        Dim lAccessTokenSecret As String = ""
        Dim lConsumerKey As String = ""
        Dim lConsumerSecret As String = ""
        Dim myTheDataService As Intuit.Ipp.DataService.DataService = Nothing
        Dim myTheContext As Intuit.Ipp.Core.ServiceContext = Nothing

        If theContext Is Nothing Then
            ' Housekeeping only runs without a shared context. Its results fill locals that the
            ' next two lines overwrite, so every query below uses the shared theContext.
            If Not QBAPIHouseKeeper(lRealmId, lAccessToken, lAccessTokenSecret, lConsumerKey, lConsumerSecret, myTheContext, myTheDataService, False, Nothing, pOutReason) Then
                pOutReason = "abapi House Keeper Failed " & pOutReason
                Return False
            End If
        End If
        myTheContext = theContext
        myTheDataService = TheDataService

        ' The item object passed in is used only when no item id is given.
        myItemObj = pItemObj

        Dim Rate As Decimal = 0
        Dim Amt As Decimal = 0
        Dim Qty As Decimal = 0

        pOutReason = "Adding purchaseorder Line for item=" & pItemName

        Try
            Dim pxLine As New Intuit.Ipp.Data.Line
            Dim pxAcctLineDetail As New Intuit.Ipp.Data.PaymentLineDetail

            'lets get the item, first as
            If (String.IsNullOrEmpty(pItemId) AndAlso myItemObj Is Nothing) Then
                If pItemName IsNot Nothing OrElse pItemName = "" Then

                    Dim ItemService As New Intuit.Ipp.QueryFilter.QueryService(Of Intuit.Ipp.Data.Item)(myTheContext)
                    myRJ = "Test"

                    myRJ = "LongName9012345678901234567890123456789012345678901234567890"
                    myQSQL = "Select * From Item StartPosition 1 MaxResults 1"
                    ' Single quotes get a backslash, so Owner's Fee becomes Owner\'s Fee, and
                    ' MaxResults 1 keeps only the first match.
                    myQSQL = "Select * From Item WHERE Name = '" & Replace(pItemName, "'", "\'") & "' MaxResults 1"

                    pOutReason = "Adding Invoice Line for item=" & pItemName & " SQL=" & myQSQL

                    myItemObj = ItemService.ExecuteIdsQuery(myQSQL).FirstOrDefault

                    WhereAmI = 3
                    ' If no item has that name, myItemObj is Nothing and reading Name throws. The
                    ' call then ends in the outer Catch with False.
                    pxAcctLineDetail.ItemRef = New Intuit.Ipp.Data.ReferenceType() With {.name = myItemObj.Name, .Value = myItemObj.Id}

                End If

            ElseIf Not (String.IsNullOrEmpty(pItemId)) Then

                pxAcctLineDetail.ItemRef = New Intuit.Ipp.Data.ReferenceType() With {.name = pItemName, .Value = pItemId}

            Else

                pxAcctLineDetail.ItemRef = New Intuit.Ipp.Data.ReferenceType() With {.name = myItemObj.Name, .Value = myItemObj.Id}

            End If

            ' WhereAt is the shared progress marker. None of the values set in this routine end in
            ' RESUME, so they never trigger the retry in QBAPIVendorAddModCommonSub's handler.
            WhereAt = "Doing Invoice line add item=" & pItemName & " Have item "

            If Not (String.IsNullOrEmpty(pDesc)) Then
                pxLine.Description = pDesc
            End If

            ' DetailTypeSpecified makes the detail type part of the serialized line. The detail
            ' object itself is attached just before the line is appended.
            pxLine.DetailType = LineDetailTypeEnum.PaymentLineDetail
            pxLine.DetailTypeSpecified = True


            ' An empty quantity counts as 1, so a unit price alone becomes the amount.
            If (String.IsNullOrEmpty(pQty)) Then
                pQty = "1"
            End If


            If (String.IsNullOrEmpty(pAmt)) Then
                If (String.IsNullOrEmpty(pUnitPrice)) Then
                    ' With neither an amount nor a price the call fails here. The item has already
                    ' been resolved by then, but the class has not.
                    pOutReason = "No Amount, Price or Qty "
                    Return False
                Else
                    ' Both values go through Decimal.TryParse in the current culture, and text
                    ' that does not parse counts as 0. Price 12.50 with quantity 3 gives 37.50,
                    ' price 12.50 with no quantity gives 12.50, and price abc gives 0 without any
                    ' error.
                    Decimal.TryParse(pUnitPrice, Rate)
                    Decimal.TryParse(pQty, Qty)
                    Amt = Rate * Qty
                End If
                pxLine.Amount = Amt
                pxLine.AmountSpecified = True

            Else
                ' An explicit amount wins over price and quantity, e.g. pAmt 100 with price 5 and
                ' quantity 3 gives 100. An amount that does not parse ends the call with False.
                If Decimal.TryParse(pAmt, Amt) Then
                    pxLine.Amount = Amt
                    pxLine.AmountSpecified = True
                Else
                    WhereAmI = 2
                    pOutReason = "Invalid Amt " & pAmt
                    Return False
                End If

            End If

            pOutReason = "Invoice Do Taxes"
            '******************************************************************************************************************
            WhereAt = "Do Markup"

            '******************************************************************************************************************
            WhereAt = "Do Class"
            Dim myClassId As String = Nothing
            ' A class id is used directly; only a class name without an id triggers a lookup.
            If (Not String.IsNullOrEmpty(pClass)) OrElse (Not String.IsNullOrEmpty(pClassID)) Then
                'we may need to look it up
                myClassId = pClassID
                If (String.IsNullOrEmpty(myClassId)) Then
                    myQSQL = "SELECT * FROM Class WHERE Name = '" & Replace(pClass, "'", "\'") & "' MaxResults 1"
                    Dim BPService As New Intuit.Ipp.QueryFilter.QueryService(Of Intuit.Ipp.Data.Class)(myTheContext)
                    Dim FoundClass As Intuit.Ipp.Data.Class
                    Try
                        ' With no match FoundClass is Nothing and reading Id throws. The local
                        ' Catch records the reason, and the line is still added without a class.
                        FoundClass = BPService.ExecuteIdsQuery(myQSQL).FirstOrDefault()
                        myClassId = FoundClass.Id
                    Catch ex As Exception
                        pOutReason = " class query failed " & pClass & " " & ex.Message
                    End Try
                End If

                If Not String.IsNullOrEmpty(myClassId) Then
                    pxAcctLineDetail.ClassRef = New Intuit.Ipp.Data.ReferenceType()
                    pxAcctLineDetail.ClassRef.Value = myClassId
                Else
                    'leave class off
                End If

            End If

            ' The filled PaymentLineDetail becomes the line's detail before the line is appended.
            ' This is the only path that returns True.
            pxLine.AnyIntuitObject = pxAcctLineDetail
            lineAR.Add(pxLine)
            Return True

        Catch ex As Exception
            ' Any other failure ends here with False. myQSQL is reused to hold the exception text
            ' placed in pOutReason.
            myQSQL = ex.Message
            pOutReason = " Failed to create Tranaction " & myQSQL
        End Try

        Return False
    End Function
    ''' <summary>
    ''' Sends pVendor to Update exactly as it stands, so the Id, SyncToken and every field to change
    ''' must already be on it. On success pOutId and pOutSyncToken get the values the service
    ''' returns. On failure they keep what the caller passed, and pOutReason gets the error text.
    ''' </summary>
    Public Shared Function QBAPIVendorModSubFromVendorObj(ByRef pOutVendor As Intuit.Ipp.Data.Vendor, _
                                            ByRef pVendor As Intuit.Ipp.Data.Vendor, _
                                            Optional ByVal pSparse As Boolean = True, _
        Optional ByRef pOutId As String = "", Optional ByRef pOutSyncToken As String = "", Optional ByRef pOutReason As String = "" _
          ) As Boolean


        Dim WhereAmI As Integer = 0
        Dim myQSQL As String = ""
        Dim DidOK As Boolean = False
        Dim lRealmId As String
        Dim lAccessToken As String
        Dim lAccessTokenSecret As String
        Dim lConsumerKey As String
        Dim lConsumerSecret As String

        Dim myRealmID As String = GetMyRestProfile.RealmId

        'populated by houseKeeper, call
        'in webapp case, realm id is required
        Dim myTheDataService As Intuit.Ipp.DataService.DataService = Nothing
        Dim myTheContext As Intuit.Ipp.Core.ServiceContext = Nothing

        pOutReason = ""
        lRealmId = ""
        lAccessToken = ""
        lAccessTokenSecret = ""
        lConsumerKey = ""
        lConsumerSecret = ""

        pOutVendor = Nothing
        'housekeeper stub
        If theContext Is Nothing Then
            If Not (QBAPIHouseKeeper(lRealmId, lAccessToken, lAccessTokenSecret, lConsumerKey, lConsumerSecret, myTheContext, myTheDataService, False, Nothing, "")) Then
                Return False
            End If
        End If

        ' Both sparse and sparseSpecified follow pSparse. With pSparse False, sparse is left out
        ' of the request rather than sent as False.
        pVendor.sparse = pSparse
        pVendor.sparseSpecified = pSparse
        Try
            pOutVendor = TheDataService.Update(Of Intuit.Ipp.Data.Vendor)(pVendor)
            DidOK = Not (pOutVendor Is Nothing)


        Catch ex As Exception
            ' The message is built from the wrapped IdsException's message and its first Detail.
            ' This failure path returns before the fnDebug log.
            Dim oExc As Intuit.Ipp.Exception.IdsException = TryCast(ex.InnerException, Intuit.Ipp.Exception.IdsException)
            Dim myMSG As String = ""
            If oExc IsNot Nothing Then
                If (oExc.InnerExceptions IsNot Nothing) AndAlso (oExc.InnerExceptions.Count > 0) Then
                    myMSG = vbCrLf & _
                        oExc.Message & vbCrLf & _
                        oExc.InnerExceptions(0).Detail
                End If
            End If

            pOutReason = "AB API Vendor Mod Sub Exit From Vendor obj Err=" & ex.Message & myMSG

            Return DidOK
        End Try
        If DidOK Then
            ' The returned SyncToken is the one a later update of this vendor has to carry.
            pOutSyncToken = pOutVendor.SyncToken
            pOutId = pOutVendor.Id
        End If
        fnDebug("AB API Vendor Mod Sub Exit From Vendor obj " & DidOK & " " & pOutReason & " Id=" & pOutId & " SyncToken=" & pOutSyncToken, 5, False, True, True, False, False)

        Return DidOK
    End Function

    ''' <summary>
    ''' Builds a new Vendor that carries pId, pSyncToken and the given fields, fills it through the
    ''' common routine, and sends it with Update. Success means a non-Nothing result. pOutId echoes
    ''' pId from the start, and pOutSyncToken gets the new token only on success.
    ''' </summary>
    Public Shared Function QBAPIVendorModSub(ByVal pId As String, _
                                             ByVal pSyncToken As String, _
                                             ByRef pOutVendor As Intuit.Ipp.Data.Vendor, _
                                             ByVal pName As String, _
        Optional ByVal pLName As String = Nothing, _
        Optional ByVal pFName As String = Nothing, _
        Optional ByVal pMName As String = Nothing, _
        Optional ByVal pTitle As String = "", _
        Optional ByVal pSuffix As String = "", _
        Optional ByVal pPrintOnName As String = "", _
        Optional ByVal pCompany As String = Nothing, _
        Optional ByVal pParent As String = Nothing, _
        Optional ByVal pParentId As String = Nothing, _
        Optional ByVal pPhone As String = Nothing, _
        Optional ByVal pPhoneAlt As String = Nothing, _
        Optional ByVal pPhoneMobile As String = Nothing, _
        Optional ByVal pPhonePager As String = Nothing, _
        Optional ByVal pFax As String = Nothing, _
        Optional ByVal pBAddrAR() As String = Nothing, _
        Optional ByVal pOAddrAR() As String = Nothing, _
        Optional ByVal pEmail As String = Nothing, _
        Optional ByVal pWeb As String = Nothing, _
        Optional ByVal pActive As String = Nothing, _
        Optional ByVal pContact As String = Nothing, _
        Optional ByVal pContactAlt As String = Nothing, _
        Optional ByVal TaxCode As String = Nothing, _
        Optional ByVal TaxCodeId As String = Nothing, _
        Optional ByVal pNotes As String = Nothing, _
        Optional ByVal pTaxNumber As String = Nothing, _
        Optional ByVal pAccntNo As String = Nothing, _
        Optional ByVal pTerms As String = Nothing, _
        Optional ByVal pTermsId As String = Nothing, _
                    Optional ByVal p1099Str As String = "", _
        Optional ByVal pSparse As Boolean = True, _
        Optional ByRef pOutId As String = "", Optional ByRef pOutSyncToken As String = "", Optional ByRef pOutReason As String = "" _
          ) As Boolean


        Dim WhereAmI As Integer = 0
        Dim myQSQL As String = ""
        Dim DidOK As Boolean = False
        Dim lRealmId As String
        Dim lAccessToken As String
        Dim lAccessTokenSecret As String
        Dim lConsumerKey As String
        Dim lConsumerSecret As String

        'populated by houseKeeper, call
        'in webapp case, realm id is required
        Dim myTheDataService As Intuit.Ipp.DataService.DataService = Nothing
        Dim myTheContext As Intuit.Ipp.Core.ServiceContext = Nothing

        pOutReason = ""

        pOutId = pId
        pOutSyncToken = ""

        pOutVendor = Nothing

        lRealmId = ""
        lAccessToken = ""
        lAccessTokenSecret = ""
        lConsumerKey = ""
        lConsumerSecret = ""

        pOutVendor = Nothing
        'housekeeper stub
        Dim myAcct As New Intuit.Ipp.Data.Vendor
        If theContext Is Nothing Then
            If Not (QBAPIHouseKeeper(lRealmId, lAccessToken, lAccessTokenSecret, lConsumerKey, lConsumerSecret, myTheContext, myTheDataService, False, Nothing, "")) Then
                Return False
            End If
        End If

        ' myAcct is recreated here, so the object from its declaration is discarded. Id and
        ' SyncToken name the record and the version the update applies to.
        myAcct = New Intuit.Ipp.Data.Vendor
        'now set the id;
        myAcct.sparse = pSparse
        myAcct.sparseSpecified = pSparse
        myAcct.Id = pId
        myAcct.SyncToken = pSyncToken

        ' The argument before pOutReason is False, so the common routine sets sparse to False and
        ' sparseSpecified to True whatever pSparse was. Pager, tax code id, payment method and
        ' delivery method are passed as Nothing, and the display name as empty.
        If Not (QBAPIVendorAddModCommonSub(myAcct, pName, pLName, pFName, pMName, pTitle, pSuffix, "", _
        False, pPrintOnName, pCompany, pParent, pParentId, pPhone, pPhoneAlt, _
        Nothing, pPhoneMobile, pFax, pBAddrAR, pEmail, pWeb, pActive, pContact, pContactAlt, _
        TaxCode, Nothing, "", pNotes, False, _
        Nothing, Nothing, _
        pTerms, pTermsId, Nothing, pTaxNumber, pAccntNo, p1099Str, "", "", False, pOutReason)) Then
            pOutReason = " Add/Mod failed " & pOutReason
            Return False
        End If

        Try
            pOutVendor = TheDataService.Update(Of Intuit.Ipp.Data.Vendor)(myAcct)
            DidOK = Not (pOutVendor Is Nothing)


        Catch ex As Exception
            ' The reason starts with the exception message and adds the IdsException message and
            ' first detail. The request object is serialized to XML in the debug log to show what
            ' was sent.
            pOutReason = ex.Message & " "
            Dim oExc As Intuit.Ipp.Exception.IdsException = TryCast(ex.InnerException, Intuit.Ipp.Exception.IdsException)

            If oExc IsNot Nothing Then
                If (oExc.InnerExceptions IsNot Nothing) AndAlso (oExc.InnerExceptions.Count > 0) Then
                    pOutReason = pOutReason & vbCrLf & _
                        oExc.Message & vbCrLf & _
                        oExc.InnerExceptions(0).Detail
                End If
            End If
            If Not (myAcct Is Nothing) Then
                fnDebug(pOutReason & vbCrLf & "AB API Vendor Mode Sub Request XML=" & vbCrLf & XmlSerializeObj2String(myAcct, "", ""), 5, False, True, True, False, False)
            Else
                fnDebug(pOutReason & vbCrLf & "AB API Vendor Mode Sub Add Obj is nothing ", 5, False, True, True, False, False)
            End If

            Return DidOK
        End Try
        If DidOK Then
            pOutSyncToken = pOutVendor.SyncToken
        End If
        fnDebug("AB API Vendor Mod Sub Exit " & DidOK & " " & pOutReason & " Id=" & pOutId & " SyncToken=" & pOutSyncToken, 5, False, True, True, False, False)

        Return DidOK
    End Function

    ''' <summary>
    ''' Creates a vendor from the parameters and adds it. Returns True only when Add returns an
    ''' object, and then fills pOutVendor, pOutId and pOutSyncToken. Errors raised in this routine
    ''' go to L1. Errors inside the common routine are handled there and show up here only as a
    ''' False result.
    ''' </summary>
    Public Shared Function QBAPIVendorAddSub(ByVal pName As String, _
        Optional ByVal pDisplayName As String = "", _
        Optional ByVal pLName As String = Nothing, _
        Optional ByVal pFName As String = Nothing, _
        Optional ByVal pMName As String = Nothing, _
        Optional ByVal pTitle As String = "", _
        Optional ByVal pSuffix As String = "", _
        Optional ByVal pPrintOnName As String = "", _
        Optional ByVal pCompany As String = Nothing, _
        Optional ByVal pParent As String = Nothing, _
        Optional ByVal pParentId As String = Nothing, _
        Optional ByVal pPhone As String = Nothing, _
        Optional ByVal pPhoneAlt As String = Nothing, _
        Optional ByVal pPhoneMobile As String = Nothing, _
        Optional ByVal pPhonePager As String = Nothing, _
        Optional ByVal pFax As String = Nothing, _
        Optional ByVal pBAddrAR() As String = Nothing, _
        Optional ByVal pSAddrAR() As String = Nothing, _
        Optional ByVal pEmail As String = Nothing, _
        Optional ByVal pWeb As String = Nothing, _
        Optional ByVal pActive As String = Nothing, _
        Optional ByVal pContact As String = Nothing, _
        Optional ByVal pContactAlt As String = Nothing, _
        Optional ByVal pTaxCode As String = Nothing, _
        Optional ByVal pTaxCodeId As String = Nothing, _
        Optional ByVal pNotes As String = Nothing, _
        Optional ByVal pIsJob As Boolean = Nothing, _
        Optional ByVal pBillWithParent As Boolean = Nothing, _
        Optional ByVal pPaymentMethod As String = Nothing, _
        Optional ByVal pPaymentMethodId As String = Nothing, _
        Optional ByVal pTerms As String = Nothing, _
        Optional ByVal pTermsId As String = Nothing, _
        Optional ByVal pDeliveryMethod As String = Nothing, _
        Optional ByVal pTaxNumber As String = Nothing, _
        Optional ByVal pAccntNo As String = Nothing, _
        Optional ByVal pOpenBalStr As String = "", _
        Optional ByVal pOpenBalDate As Date = Nothing, _
                Optional ByVal p1099Str As String = "", _
                 Optional ByVal pBillRateStr As String = "", _
        Optional ByVal pLimit As String = "", _
        Optional ByRef pOutVendor As Intuit.Ipp.Data.Vendor = Nothing, _
        Optional ByRef pOutId As String = Nothing, _
        Optional ByRef pOutSyncToken As String = Nothing, _
         Optional ByVal pAddToArray As Boolean = False, _
         Optional ByVal pAddToCollection As Boolean = False, _
        Optional ByRef pOutReason As String = "") As Boolean


        Dim WhereAmI As Integer = 0
        Dim myQSQL As String = ""
        Dim DidOK As Boolean = False
        Dim lRealmId As String
        Dim lAccessToken As String
        Dim lAccessTokenSecret As String
        Dim lConsumerKey As String
        Dim lConsumerSecret As String

        Dim myRealmID As String

        'populated by houseKeeper, call
        'in webapp case, realm id is required
        Dim myTheDataService As Intuit.Ipp.DataService.DataService = Nothing
        Dim myTheContext As Intuit.Ipp.Core.ServiceContext = Nothing

        pOutReason = ""
        pOutId = ""
        pOutSyncToken = ""

        lRealmId = ""
        lAccessToken = ""
        lAccessTokenSecret = ""
        lConsumerKey = ""
        lConsumerSecret = ""

        On Error GoTo L1
        If ThisIsAWebApp Then
            myRealmID = GetMyRestProfile.RealmId
        End If

        ' pOutVendor is cleared before housekeeping, so a housekeeping failure returns False with
        ' no vendor and an empty reason.
        pOutVendor = Nothing
        'housekeeper stub
        Dim myVendor As Intuit.Ipp.Data.Vendor
        Dim myVB As Decimal
        If theContext Is Nothing Then
            If Not (QBAPIHouseKeeper(lRealmId, lAccessToken, lAccessTokenSecret, lConsumerKey, lConsumerSecret, myTheContext, myTheDataService, False, Nothing, "")) Then
                Return False
            End If
        End If
        myVendor = New Intuit.Ipp.Data.Vendor

        ' Unlike the update routine, this call forwards payment method, delivery method, the job
        ' flag and the bill rate. Sparse is passed as False.
        If Not (QBAPIVendorAddModCommonSub(myVendor, pName, pLName, pFName, pMName, pTitle, pSuffix, pDisplayName, _
        False, pPrintOnName, pCompany, pParent, pParentId, pPhone, pPhoneAlt, _
        Nothing, pPhoneMobile, pFax, pBAddrAR, pEmail, pWeb, pActive, pContact, pContactAlt, _
        pTaxCode, Nothing, "", pNotes, pIsJob, pPaymentMethod, pPaymentMethodId, _
        pTerms, pTermsId, pDeliveryMethod, pTaxNumber, pAccntNo, p1099Str, "", pBillRateStr, False, pOutReason)) Then
            pOutReason = " add/mod vendor failed " & pOutReason
            GoTo L0
        Else
            ' An opening balance string sets Balance. Text that does not parse gives 0, but
            ' BalanceSpecified is still True. For example, 250.75 gives 250.75 and abc gives 0.
            If aIsNotNil(pOpenBalStr) Then
                Decimal.TryParse(pOpenBalStr, myVB)
                myVendor.Balance = myVB
                myVendor.BalanceSpecified = True
            End If

            WhereAt = "CAS, TRY ADD "
            pOutVendor = TheDataService.Add(Of Intuit.Ipp.Data.Vendor)(myVendor)
            DidOK = Not (pOutVendor Is Nothing)
            If Not (pOutVendor Is Nothing) Then
                pOutId = pOutVendor.Id
                pOutSyncToken = pOutVendor.SyncToken
                ' Either flag calls AddVendorToArray with the new vendor. pAddToCollection is
                ' passed on as its own argument, and the call's reason output replaces pOutReason.
                If pAddToArray OrElse pAddToCollection Then
                    AddVendorToArray(pOutVendor, True, pAddToCollection, -3, pOutReason)
                End If
            End If
        End If
L0:
        ' Both the normal path and the error handler end here, so each of those outcomes is logged
        ' with its result, reason, Id and SyncToken.
        fnDebug("AB API Vendor Add Sub Exit " & DidOK & " " & pOutReason & " Id=" & pOutId & " SyncToken=" & pOutSyncToken, 5, False, True, True, False, False)

        Return DidOK

' The error number, description, message and Err object are kept in CommonStubNew's shared fields.
L1:     CommonStubNew.Ern = Err.Number
        CommonStubNew.Erd = Err.Description

        CommonStubNew.Msg = "AB API Vendor Add Sub Err=" & CommonStubNew.Ern & " " & CommonStubNew.Erd
        CommonStubNew.V = Err()
        ' With MyTesting set, Stop breaks into the debugger and Resume L0 then goes to the exit
        ' log.
        If MyTesting Then
            Stop
            Resume L0
            Resume
        End If

        ' Otherwise the error is reported through DoErrorsNoReturn and the result is forced to
        ' False. Resume L0 clears the error state before logging and returning.
        DoErrorsNoReturn(CommonStubNew.Msg, "CRITICAL" & vbTab & CommonStubNew.Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        DidOK = False
        pOutReason = CommonStubNew.Msg
        Resume L0
    End Function
End Class
