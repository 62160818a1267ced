' Creates employees, updates customers and queries vendors through the shared QuickBooks Online
' data service. Each call reports failures through pOutReason and logs its exit through
' CommonStubNew.fnDebug. The employee add splits a single name into parts when the first or last
' name is missing, and leaves field filling to QBAPIEmployeeAddModCommonSub. The customer update
' fills fields through QBAPICustomerAddModCommonSub and stores the returned sync token in
' CustomerSyncTokenAR. The vendor query builds a query string from its filters and pages through
' the results.
Option Strict Off

Imports System.Web
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.LinqExtender
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Security

Partial Public Class QBAPIV3Cl

    ''' <summary>
    ''' Adds one employee and returns True when the service returns the created record. That record
    ''' is handed back along with its Id and SyncToken.
    ''' </summary>
    Public Shared Function QBAPIEmployeeAddSub(ByRef pOutEmployee As Intuit.Ipp.Data.Employee, pName As String, Optional pDisplayName As String = "", Optional pLName As String = Nothing, Optional pFName As String = Nothing, Optional pMName As String = Nothing, Optional pTitle As String = "", Optional pSuffix As String = "", Optional pDisplayNameOnCheck As String = "", Optional pCompany As String = Nothing, Optional pSSn As String = "", Optional pPhone As String = Nothing, Optional pPhoneAlt As String = Nothing, Optional pPhoneMobile As String = Nothing, Optional pBAddrAR() As String = Nothing, Optional pSAddrAR() As String = Nothing, Optional pEmail As String = Nothing, Optional pActive As String = Nothing, Optional pContact As String = Nothing, Optional pContactAlt As String = Nothing, Optional pTaxCode As String = Nothing, Optional pTaxCodeId As String = Nothing, Optional pNotes As String = Nothing, Optional ByRef pOutID As String = "", Optional ByRef pOutSyncToken As String = "", Optional ByRef pOutReason As String = "") As Boolean
        Dim lAccessToken, lAccessTokenSecret, lConsumerKey, lConsumerSecret As String
        Dim oContext As ServiceContext
        Dim oDataService As DataService
        Dim oEmployee As Intuit.Ipp.Data.Employee
        Dim bOK As Boolean
        Dim iPos As Integer = 0
        Dim lRealmId, sRealmId As String
        Dim sTemp As String = ""
        Dim oIdsErr As IdsException

        bOK = False
        oDataService = Nothing
        oContext = Nothing
        pOutReason = ""
        lRealmId = ""
        lAccessToken = ""
        lAccessTokenSecret = ""
        lConsumerKey = ""
        lConsumerSecret = ""
        pOutReason = ""
        pOutID = ""
        pOutSyncToken = ""
        pOutEmployee = Nothing

        ' Only the web build checks the context here. It asks QBAPIHouseKeeper to set one up when
        ' theContext is Nothing, and gives up if that fails.
        If ThisIsAWebApp Then
            sRealmId = GetMyRestProfile().RealmId
            If theContext Is Nothing AndAlso Not QBAPIHouseKeeper(lRealmId, lAccessToken, lAccessTokenSecret, lConsumerKey, lConsumerSecret, oContext, oDataService, False, Nothing, pOutReason) Then
                Return bOK
            End If
        End If

        oEmployee = New Intuit.Ipp.Data.Employee()

        ' A name is split only when the first or last name is missing and pName is not blank.
        If pFName = "" OrElse pLName = "" Then
            If pName <> "" Then
                iPos = pName.IndexOf(",")
                ' Handles the "Last, First" form. In "Smith, John" the comma is at index 5, so
                ' Left gives last name Smith, and Mid from character 7, trimmed, gives John. A
                ' comma at index 0 is not taken as this form.
                If iPos > 0 Then
                    pLName = Trim(Left(pName, iPos))
                    pFName = Trim(Mid(pName, iPos + 2))
                Else
                    ' Runs of spaces are narrowed before splitting on single spaces. "John Q
                    ' Public" gives first name John, middle Q and last Public; two words give
                    ' first and last. Words after the third are ignored.
                    pName = Replace(Replace(Replace(pName, "    ", " "), "   ", " "), "  ", " ")
                    CommonStubNew.sAR = Split(pName, " ")
                    If CommonStubNew.sAR.Length > 2 Then
                        pFName = CommonStubNew.sAR(0)
                        pMName = CommonStubNew.sAR(1)
                        pLName = CommonStubNew.sAR(2)
                    ElseIf CommonStubNew.sAR.Length > 1 Then
                        pFName = CommonStubNew.sAR(0)
                        pLName = CommonStubNew.sAR(1)
                    ElseIf CommonStubNew.sAR.Length > 0 Then
                        pFName = CommonStubNew.sAR(0)
                        pFName = CommonStubNew.sAR(0)
                    ElseIf CommonStubNew.sAR.Length = 0 Then
                        pOutReason = "Invalid Name " & pName
                        GoTo QuitSub
                    End If
                End If
            End If
        End If

        ' Once the common fill succeeds, the employee is added through TheDataService, and a
        ' non-Nothing result from Add is the success test.
        If Not QBAPIEmployeeAddModCommonSub(oEmployee, pName, pLName, pFName, pMName, pTitle, pSuffix, pDisplayName, pDisplayNameOnCheck, Nothing, pSSn, Nothing, Nothing, pPhone, pPhoneAlt, pPhoneMobile, Nothing, pBAddrAR, pSAddrAR, pEmail, Nothing, pActive, Nothing, Nothing, pNotes, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, pOutReason) Then
            pOutReason = " add/mod employee failed"
        Else
            CommonStubNew.WhereAt = "CAS, TRY ADD "
            Try
                pOutEmployee = TheDataService.Add(oEmployee)
                bOK = Not pOutEmployee Is Nothing
                If bOK Then
                    pOutID = pOutEmployee.Id
                    pOutSyncToken = pOutEmployee.SyncToken
                End If
            Catch ex As Exception
                ' When the inner exception is an IdsException with detail entries, the first
                ' detail is formatted into CommonStubNew.Msg. pOutReason gets the exception
                ' message placed in front of any earlier reason.
                oIdsErr = TryCast(ex.InnerException, IdsException)
                If oIdsErr IsNot Nothing AndAlso oIdsErr.InnerExceptions IsNot Nothing AndAlso oIdsErr.InnerExceptions.Count > 0 Then
                    CommonStubNew.Msg = vbCrLf & oIdsErr.Message & vbCrLf & oIdsErr.InnerExceptions(0).Detail
                End If
                If MyTesting Then
                    CommonStubNew.L = 0
                    Stop
                End If
                pOutReason = ex.Message & pOutReason
                Return bOK
            End Try
        End If

' Both the name-split failure and normal completion reach this exit log. The caught-exception path
' returns before reaching it.
QuitSub:
        CommonStubNew.fnDebug("AB API Employee Add Sub Exit " & CStr(bOK) & " " & pOutReason, 5, False, True, True, False, False)
        Return bOK
    End Function

    Public Shared Function GetIPPInnerError(pErr As Object) As String
        Return ""
        On Error GoTo ErrHandler
        If pErr.m_CurException IsNot Nothing Then
            GetIPPInnerError &= " " & pErr.m_CurException
            If pErr.m_CurException._HResult IsNot Nothing Then
                GetIPPInnerError &= " " & pErr.m_CurException._HResult
            End If
        End If
        Exit Function
ErrHandler:
        If MyTesting Then
            Stop
            Resume
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Updates an existing customer and returns True when the service returns the updated record.
    ''' Callers pass either a customer object, or Nothing plus its Id and SyncToken, from which a
    ''' sparse stub is built. Only the fields that QBAPICustomerAddModCommonSub sets on that stub
    ''' are sent.
    ''' </summary>
    Public Shared Function QBAPICustomerModSub(ByRef pOutCustomer As Intuit.Ipp.Data.Customer, pCustomer As Intuit.Ipp.Data.Customer, Optional pName As String = "", Optional pLName As String = Nothing, Optional pFName As String = Nothing, Optional pMName As String = Nothing, Optional pTitle As String = "", Optional pSuffix As String = "", Optional pCompany As String = Nothing, Optional pParent As String = Nothing, Optional pParentId As String = Nothing, Optional pPhone As String = Nothing, Optional pPhoneAlt As String = Nothing, Optional pPhoneMobile As String = Nothing, Optional pFax As String = Nothing, Optional pBAddrAR() As String = Nothing, Optional pSAddrAR() As String = Nothing, Optional pEmail As String = Nothing, Optional pWeb As String = Nothing, Optional pActive As String = Nothing, Optional pContact As String = Nothing, Optional pContactAlt As String = Nothing, Optional pTaxCode As String = Nothing, Optional pTaxCodeId As String = Nothing, Optional pIsTaxableStr As String = "", Optional pNotes As String = Nothing, Optional pIsJob As Boolean = False, Optional pBillWithParent As Boolean = False, Optional pPaymentMethod As String = Nothing, Optional pPaymentMethodId As String = Nothing, Optional pTerms As String = Nothing, Optional pTermsId As String = Nothing, Optional pDeliveryMethod As String = Nothing, Optional pResaleNum As String = Nothing, Optional pAccntNo As String = Nothing, Optional pSparse As Boolean = True, Optional pRep As String = "", Optional pId As String = "", Optional pSyncToken As String = "", Optional pOutSyncToken As String = "", Optional ByRef pOutReason As String = "") As Boolean
        Dim lAccessToken, lAccessTokenSecret, lConsumerKey, lConsumerSecret As String
        Dim oContext As ServiceContext
        Dim oDataService As DataService
        Dim bOK As Boolean
        Dim iNdx As Integer = 0
        Dim lRealmId, sUnused As String
        Dim sTemp As String = ""
        Dim oIdsErr As IdsException

        bOK = False
        sUnused = ""
        oDataService = Nothing
        oContext = Nothing
        lRealmId = ""
        lAccessToken = ""
        lAccessTokenSecret = ""
        lConsumerKey = ""
        lConsumerSecret = ""
        pOutCustomer = Nothing

        If theContext Is Nothing AndAlso Not QBAPIHouseKeeper(lRealmId, lAccessToken, lAccessTokenSecret, lConsumerKey, lConsumerSecret, oContext, oDataService, False, Nothing, pOutReason) Then
            Return bOK
        End If

        ' pSparse governs a passed object, but a non-blank pSyncToken forces a sparse update
        ' regardless.
        If pCustomer IsNot Nothing Then
            pCustomer.sparse = pSparse
            pCustomer.sparseSpecified = pSparse
            If pSyncToken <> "" Then
                pCustomer.sparse = True
                pCustomer.sparseSpecified = True
            End If
        End If

        If pCustomer Is Nothing Then
            ' A stub needs both Id and SyncToken, since the update addresses the record through
            ' them.
            If pId = "" OrElse pSyncToken = "" Then
                pOutReason = "Not object and ID or SyncToken is blank "
                GoTo QuitSub
            End If
            pCustomer = New Intuit.Ipp.Data.Customer()
            pCustomer.Id = pId
            pCustomer.SyncToken = pSyncToken
            pCustomer.sparse = True
            pCustomer.sparseSpecified = True
        End If

        If Not QBAPICustomerAddModCommonSub(pCustomer, pName, pLName, pFName, pMName, pTitle, pSuffix, "", False, pCompany, pParent, pParentId, Nothing, pPhone, pPhoneAlt, pPhoneMobile, pFax, pBAddrAR, pSAddrAR, pEmail, pWeb, pActive, pContact, pContactAlt, pTaxCode, pTaxCodeId, pIsTaxableStr, pNotes, pIsJob, pBillWithParent, pPaymentMethod, pPaymentMethodId, pTerms, pTermsId, pDeliveryMethod, pResaleNum, pAccntNo, "", "", True, True, Nothing, pOutReason) Then
            pOutReason = " Add / Mod Common Failed " & pOutReason
            Return bOK
        End If

        Try
            ' Update returns the customer with a new SyncToken. Keeping the cached token current
            ' lets a later update of the same customer send the latest version.
            pOutCustomer = TheDataService.Update(pCustomer)
            bOK = Not pOutCustomer Is Nothing
            If bOK Then
                ' GetCustomerNdx finds the cached slot by Id; a result of -1 leaves the cache
                ' unchanged.
                iNdx = GetCustomerNdx("", False, False, pCustomer.Id, False, "", "", Nothing, pOutReason)
                If iNdx > -1 Then
                    CustomerSyncTokenAR(iNdx) = pOutCustomer.SyncToken
                End If
            End If
        Catch ex As Exception
            pOutReason = "AB API Customer Mod Sub Err=" & ex.Message
            oIdsErr = TryCast(ex.InnerException, IdsException)
            If MyTesting Then
                CommonStubNew.L = 0
                Stop
            End If
            ' The IdsException detail replaces the general message. The serialized customer XML is
            ' then appended so the fields that were sent can be inspected.
            If oIdsErr IsNot Nothing AndAlso oIdsErr.InnerExceptions IsNot Nothing AndAlso oIdsErr.InnerExceptions.Count > 0 Then
                pOutReason = vbCrLf & oIdsErr.Message & vbCrLf & oIdsErr.InnerExceptions(0).Detail
            End If
            If pCustomer IsNot Nothing Then
                pOutReason &= vbCrLf & "XML=" & vbCrLf & XmlSerializeObj2String(pCustomer, "", "")
            End If
        End Try

QuitSub:
        CommonStubNew.fnDebug("AB API Customer Mod Sub Exit " & CStr(bOK) & " " & pOutReason & " Name=" & pName, 5, False, True, True, False, False)
        Return bOK
    End Function

    ''' <summary>
    ''' Returns vendors matching an Id, a display name, or creation and last-update time ranges, and
    ''' every vendor when no filter is given. The Id takes precedence over the name, and either one
    ''' limits the result to one row. An invalid date stops the query with the reason set and
    ''' returns the still-empty list.
    ''' </summary>
    Public Shared Function QBAPIVendorQuerySub(pName As String, Optional pId As String = Nothing, Optional pDateTimeCreateFromStr As String = "", Optional pDateTimeCreateToStr As String = "", Optional pDateTimeLastUpdatedFromStr As String = "", Optional pDateTimeLastUpdatedToStr As String = "", Optional ByRef pOutReason As String = "") As List(Of Intuit.Ipp.Data.Vendor)
        Dim lstVendors As List(Of Intuit.Ipp.Data.Vendor)
        Dim bNoFilter As Boolean
        Dim sLimit As String
        Dim iLimit As Integer
        Dim sSQL As String = Nothing
        Dim sConnector As String
        Dim oResult As Object
        Dim oQueryService As QueryService(Of Intuit.Ipp.Data.Vendor)
        Dim sQuery As String = ""
        Dim sCount As String = ""
        Dim oVendor As Intuit.Ipp.Data.Vendor

        lstVendors = New List(Of Intuit.Ipp.Data.Vendor)()
        sLimit = QBOGetLimit
        oQueryService = New QueryService(Of Intuit.Ipp.Data.Vendor)(theContext)
        oResult = Nothing

        ' bNoFilter looks only at the name and Id, so date ranges on their own still page through
        ' all matches.
        bNoFilter = Not (pName <> "" OrElse pId <> "")
        pOutReason = ""
        sConnector = " WHERE "

        ' In the web build with no filters at all, the full list comes from
        ' RestHelper.getVendorList instead of the query service.
        If String.IsNullOrEmpty(pName) AndAlso String.IsNullOrEmpty(pId) AndAlso pDateTimeCreateFromStr = "" AndAlso pDateTimeCreateToStr = "" AndAlso pDateTimeLastUpdatedFromStr = "" AndAlso pDateTimeLastUpdatedToStr = "" AndAlso ThisIsAWebApp Then
            sSQL = "SELECT * FROM Vendor "
            If ThisIsAWebApp Then
                lstVendors = RestHelper.getVendorList(GetMyRestProfile())
                Return lstVendors
            End If
        End If

        If Not String.IsNullOrEmpty(pId) Then
            ' Single quotes in the value are escaped with a backslash for the query language. For
            ' the name branch below, the name passes through CommonStubNew.MakeProper first.
            sSQL = "SELECT * FROM Vendor WHERE Id = '" & pId.Replace("'", "\'") & "' "
            sLimit = "1"
            sConnector = " AND "
        ElseIf pName <> "" Then
            sSQL = "SELECT * FROM Vendor WHERE DisplayName = '" & CommonStubNew.MakeProper(pName).Replace("'", "\'") & "' "
            sConnector = " AND "
            sLimit = "1"
        Else
            sSQL = "SELECT * FROM Vendor "
        End If

        ' Each date filter is parsed with DateTime.TryParse and written as yyyy-MM-ddTHH:mm:ss.
        ' sConnector makes the first condition use WHERE and each later one AND.
        If pDateTimeCreateFromStr <> "" Then
            If Not DateTime.TryParse(pDateTimeCreateFromStr, CommonStubNew.DT1) Then
                pOutReason = "Invalid Date Time Create From " & pDateTimeCreateFromStr
                GoTo QuitSub
            End If
            sSQL = sSQL & sConnector & " MetaData.CreateTime >='" & Replace(Format(CommonStubNew.DT1, "yyyy-MM-dd HH:mm:ss"), " ", "T") & "' "
            sConnector = " AND "
        End If

        If pDateTimeCreateToStr <> "" Then
            If Not DateTime.TryParse(pDateTimeCreateToStr, CommonStubNew.DT1) Then
                pOutReason = "Invalid Date Time Create To " & pDateTimeCreateToStr
                GoTo QuitSub
            End If
            sSQL = sSQL & sConnector & " MetaData.CreateTime <='" & Replace(Format(CommonStubNew.DT1, "yyyy-MM-dd HH:mm:ss"), " ", "T") & "' "
            sConnector = " AND "
        End If

        If pDateTimeLastUpdatedFromStr <> "" Then
            If Not DateTime.TryParse(pDateTimeLastUpdatedFromStr, CommonStubNew.DT1) Then
                pOutReason = "Invalid Date Time LastUpdatedTime From " & pDateTimeLastUpdatedFromStr
                GoTo QuitSub
            End If
            sSQL = sSQL & sConnector & " MetaData.LastUpdatedTime >='" & Replace(Format(CommonStubNew.DT1, "yyyy-MM-dd HH:mm:ss"), " ", "T") & "' "
            sConnector = " AND "
        End If

        If pDateTimeLastUpdatedToStr <> "" Then
            If Not DateTime.TryParse(pDateTimeLastUpdatedToStr, CommonStubNew.DT1) Then
                pOutReason = "Invalid Date Time LastUpdatedTime To " & pDateTimeLastUpdatedToStr
                GoTo QuitSub
            End If
            sSQL = sSQL & sConnector & " MetaData.LastUpdatedTime <='" & Replace(Format(CommonStubNew.DT1, "yyyy-MM-dd HH:mm:ss"), " ", "T") & "' "
            sConnector = " AND "
        End If

        ' Without a name or Id, the query gets a STARTPOSITION placeholder for paging. A blank
        ' limit adds neither clause, so a single pass returns the whole result.
        If sLimit <> "" Then
            If bNoFilter Then
                sSQL &= " STARTPOSITION %start% "
            End If
            sSQL = sSQL & " MaxResults " & sLimit & " "
        End If

        iLimit = CInt(Val(sLimit))

        For iPage As Integer = 0 To 99999
            ' Each page starts at iPage * iLimit + 1. With a limit of 100, pages start at 1, 101,
            ' 201 and so on, until a page comes back empty.
            sQuery = sSQL.Replace("%start%", Format(iPage * iLimit + 1, "0"))
            Try
                oResult = oQueryService.ExecuteIdsQuery(sQuery, QueryOperationType.query)
            Catch ex As IdsException
                pOutReason = "AB API Vendor Query sub err=" & ex.Message.ToString() & " sql=" & sQuery & " "
                If ex.InnerException IsNot Nothing Then
                    pOutReason = pOutReason & ex.InnerException.Message
                End If
                Exit For
            End Try

            ' oResult is late bound; a Nothing result or a zero count ends paging.
            If oResult Is Nothing OrElse Not (oResult.count > 0) Then
                Exit For
            End If

            For Each oVendor In oResult
                lstVendors.Add(oVendor)
            Next

            ' Queries without the placeholder are single-page, so the loop stops after the first
            ' round.
            If Not sSQL.Contains("%start%") Then
                Exit For
            End If
        Next

' The exit log reports how many vendors were collected, and it is also reached after a date parse
' failure.
QuitSub:
        sCount = "return is nothing"
        If lstVendors IsNot Nothing Then
            sCount = "Count=" & CStr(lstVendors.Count)
        End If
        CommonStubNew.fnDebug("AB API Vendor Query Sub Exit " & sCount & " " & pOutReason, 5, False, True, True, False, False)
        Return lstVendors
    End Function

End Class
