' Connects to QuickBooks Online through the Intuit IPP SDK, or reuses a connection that is already
' open, and fills the shared state that later transaction calls read. When QBOpened is already
' set, it only copies the context, data service and decrypted realm profile to QBAPIV3Cl, sets the
' serialization format and returns. Otherwise it loads the profile, has QBAPIV3Cl.QBAPIHouseKeeper
' build a new context and data service, then works out the qbXML version, edition and field length
' limits. After that it loads the company record and preferences and sets the support flags. All
' later exits pass through FinishUp, which copies the result into QBOpened and calls aQB.LoadAll
' on success; errors go to EndNow, which writes the message to pOutReason.
Option Strict Off
Option Explicit On

Imports System.IO
Imports DevDefined.OAuth.Consumer
Imports DevDefined.OAuth.Storage.Basic
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Core.Configuration
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.LinqExtender
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.RestCdc
Imports Intuit.Ipp.Security
Imports Microsoft.VisualBasic


Partial Public Class QBCommonCL


    Public Function QBOpen(Optional ByRef pHowOpen As String = "", Optional ByRef pCloseIfNoQB As Boolean = True, Optional ByRef pUnAttended As Boolean = False, Optional ByRef pCompFile As String = "", Optional ByRef pQuick As Boolean = False, Optional ByVal pClear As Boolean = True, Optional ByVal pFormat As String = "XML", Optional ByRef pOutReason As String = "") As Boolean
        ' Call QuickBooks and sets up for the transactions
        ' Open Quick Books

        Dim Doing2QB As Boolean = False
        Dim i8 = 0
        Dim iCtr As Integer = 0
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim iOff As Integer = 0

        Dim SupQty As Short
        Dim Osupver As Short

        Dim ss As String
        Dim s2 As String
        Dim WhichQBVer As Object
        Dim WhichQBVerReq As Object
        Dim responseListObj As Object
        Dim resp As String

        Dim qForm As String = ""

        Dim QBMajS As String
        Dim QBMinS As String

        Dim s0, s1, s4 As String

        Dim sC As String = ""
        Dim s9 As String
        s0 = ""
        s1 = ""
        s4 = ""
        On Error GoTo EndNow

        ' NZ is turned into CA here, before any other step, so it gets the CA request version
        ' (8.0) and edition 2 below.
        If QBAPIV3Cl.QBCountry = "NZ" Then
            QBAPIV3Cl.QBCountry = "CA"
        End If

        BadVer = False
        ' The testing flag and production path are pushed to the shared globals first, so every
        ' helper called below sees the same settings.
        QBAPIV3Cl.MyTesting = MyTesting
        CommonStubNew.MyTestingGlobal = MyTesting
        CommonStubNew.ProdPathGlobal = ProdPath

        If QBOpened Then

            fnDebug("QuickBooks Open Entered ", 5, False, True, True, False, False)
            ' Both arrays hold 34 slots (0 to 33) and are only created when missing, so counts
            ' from an earlier open are kept on a reopen.
            If TheCountsAR Is Nothing Then
                ReDim TheCountsAR(33)
            End If
            If TheAmtsAR Is Nothing Then
                ReDim TheAmtsAR(33)
            End If
            QBAPIV3Cl.theContext = theContext
            QBAPIV3Cl.TheDataService = TheDataService
            QBAPIV3Cl.TheRestProfile = TheRestProfile
            QBAPIV3Cl._IppOauthDeEncrytedRealmProfileStr = _IppOauthDeEncrytedRealmProfileStr
            ' The decrypted profile string is XML for an IppRealmOAuthProfile; DTD processing is
            ' prohibited and no resolver is set. A desktop app falls back to the profile on disk
            ' if deserializing gives Nothing.
            If (_IppOauthDeEncrytedRealmProfileStr <> "") Then
                Dim sr As TextReader = New StringReader(_IppOauthDeEncrytedRealmProfileStr)
                Dim x As New System.Xml.Serialization.XmlSerializer(New IppRealmOAuthProfile().GetType)
                Dim xr As System.Xml.XmlReader = System.Xml.XmlReader.Create(sr, New System.Xml.XmlReaderSettings With {.DtdProcessing = System.Xml.DtdProcessing.Prohibit, .XmlResolver = Nothing})
                _IppRealmOAuthProfile = DirectCast(x.Deserialize(xr), IppRealmOAuthProfile)
                If _IppRealmOAuthProfile Is Nothing Then
                    If Not ThisIsAWebApp Then
                        _IppRealmOAuthProfile = readProfileFromDisk("", "")
                    End If
                End If
                QBAPIV3Cl._ippRealmOAuthProfile = _IppRealmOAuthProfile
            End If

            ' ReDim (5) makes six slots and five are filled, so the last slot keeps its default
            ' value; on the reconnect path this table is always rebuilt further down.
            If aQB.SupQtyTypesAR Is Nothing Then
                ReDim aQB.SupQtyTypesAR(5)
                aQB.SupQtyTypesAR(iCtr) = CType(4, ItemTypeEnum)
                iCtr += 1
                aQB.SupQtyTypesAR(iCtr) = CType(5, ItemTypeEnum)
                iCtr += 1
                aQB.SupQtyTypesAR(iCtr) = CType(8, ItemTypeEnum)
                iCtr += 1
                aQB.SupQtyTypesAR(iCtr) = CType(3, ItemTypeEnum)
                iCtr += 1
                aQB.SupQtyTypesAR(iCtr) = CType(0, ItemTypeEnum)
                iCtr += 1
            End If

            ' Only the first letter is checked, so "Json" and "JSON" both select JSON and "Xml"
            ' selects XML; any other value keeps the format the context already has.
            If pFormat.StartsWith("J") Then
                Me.theContext.IppConfiguration.Message.Request.SerializationFormat = SerializationFormat.Json
                Me.theContext.IppConfiguration.Message.Response.SerializationFormat = SerializationFormat.Json
            ElseIf pFormat.StartsWith("X") Then
                Me.theContext.IppConfiguration.Message.Request.SerializationFormat = SerializationFormat.Xml
                Me.theContext.IppConfiguration.Message.Response.SerializationFormat = SerializationFormat.Xml
            End If
            ' The fast path returns here, without reaching FinishUp, so aQB.LoadAll is not called
            ' again.
            Return True
        Else
            ' A desktop app reads the stored profile first; a web app relies on the profile
            ' already in _IppRealmOAuthProfile.
            If Not ThisIsAWebApp Then
                _IppRealmOAuthProfile = readProfileFromDisk("", "")
                If _IppRealmOAuthProfile Is Nothing Then
                    Call setManageConnectionToConnect()
                End If
            End If

            ''Reconnect here
            Dim ds As Intuit.Ipp.DataService.DataService = Nothing
            Dim context As ServiceContext = Nothing
            Dim strRealm As String = ""
            Dim sAccessToken As String = ""
            Dim sAccessTokenSecret As String = ""
            Dim sConsumerKey As String = ""
            Dim sConsumerKeySecret As String = ""

            QBAPIV3Cl.theContext = theContext
            QBAPIV3Cl.TheDataService = TheDataService
            QBAPIV3Cl._ippRealmOAuthProfile = _IppRealmOAuthProfile
            ' QBAPIHouseKeeper fills context and ds through ByRef. On failure the function exits
            ' with its default False and leaves QBOpened unchanged; pOutReason holds whatever the
            ' housekeeper set.
            If Not QBAPIV3Cl.QBAPIHouseKeeper(strRealm, sAccessToken, sAccessTokenSecret, _
                        sConsumerKey, sConsumerKeySecret, _
                        context, ds, _
            Not ThisIsAWebApp, _IppRealmOAuthProfile, pOutReason) Then
                Exit Function
            End If
            ' The new context and data service are kept on this instance, so the next call can
            ' take the fast path once QBOpened is True.
            theContext = context : TheDataService = ds

        End If


        fnDebug("QuickBooks Open Entered Country=" & QBAPIV3Cl.QBCountry & ", opened=" & CStr(QBOpened) & "//" & pQuick & "//" & pClear, 5, False, True, True, False, False)

        ss = QBCompFile

        If pCompFile <> "" Then ss = pCompFile


        ' On this path the supported quantity item types are rebuilt every time, whatever the
        ' table held before.
        iCtr = 0
        ReDim aQB.SupQtyTypesAR(5)
        aQB.SupQtyTypesAR(iCtr) = CType(4, ItemTypeEnum)
        iCtr += 1
        aQB.SupQtyTypesAR(iCtr) = CType(5, ItemTypeEnum)
        iCtr += 1
        aQB.SupQtyTypesAR(iCtr) = CType(8, ItemTypeEnum)
        iCtr += 1
        aQB.SupQtyTypesAR(iCtr) = CType(3, ItemTypeEnum)
        iCtr += 1
        aQB.SupQtyTypesAR(iCtr) = CType(0, ItemTypeEnum)
        iCtr += 1


        If Not QBOpened Then

            WhereAt = "QuickBooks Online - Not"
            On Error GoTo EndNow

            ' The application name gets a fixed prefix unless it already has it, and only when
            ' QBOE is not in use.
            If cAppName.StartsWith("LorveTor") = False AndAlso DoingQBOE = False Then
                cAppName = "LorveTor's " & cAppName
            End If
            fnDebug("QuickBooks Open issuing Open Connection2 " & cAppName & "," & ENConnection & ", " & "YOUR_APP_ID" & "/" & "AaaTeXSSI", 5, False, True, True, False, False)
            ' A session manager is optional; without one no connection is opened, requestMsgSet
            ' stays Nothing and the host query is skipped.
            If QBSessionManager IsNot Nothing Then QBSessionManager.OpenConnection2("", cAppName, ENConnection)

            fnDebug("QuickBooks Open Back from Open Connection2 " & cAppName & "," & ENConnection, 5, False, True, True, False, False)

            WhereAt = "QuickBooks Online - before Get Ver "
            On Error Resume Next

            fnDebug("QuickBooks Open Get Version Maj=" & CStr(qbXMLMaxVerMajor) & ",Min=" & CStr(qbXMLMaxVerMinor), 5, False, True, True, False, False)

            On Error GoTo EndNow
            fnDebug("QuickBooks Open, QuickBooks FillName=" & QBCompanyFileNameCurr, 5, False, True, True, False, False)


            s2 = QBAPIV3Cl.QBCountry

            ' The default request version is 2.0. CA asks for 8.0, UK keeps 2.0, and AU/NZ send
            ' the request with country "US" while QBCountry itself is left as it is.
            Dim OSVer1 As Short = 2
            Dim OSVer2 As Short = 0

            If QBAPIV3Cl.QBCountry = "CA" Then
                OSVer1 = 8
                OSVer2 = 0
            ElseIf QBAPIV3Cl.QBCountry = "UK" Then
            ElseIf QBAPIV3Cl.QBCountry = "AU" OrElse QBAPIV3Cl.QBCountry = "NZ" Then
                s2 = "US"
            End If

            fnDebug("QuickBooks Open Doing Create Msg Set Request --- (" & s2 & ", " & CStr(OSVer1) & "," & CStr(OSVer2) & ") for country=" & s2, 5, False, True, True, False, False)


            Dim requestMsgSet As Object = If(QBSessionManager Is Nothing, Nothing, QBSessionManager.CreateMsgSetRequest(s2, OSVer1, OSVer2))

            ' A quick open marks the connection open and skips version detection, company loading
            ' and preferences; FinishUp still runs LoadAll.
            If pQuick Then
                QBOpened = True
                QBOpen = True
                GoTo FinishUp
            End If

            If requestMsgSet IsNot Nothing Then requestMsgSet.AppendHostQueryRq()
            If requestMsgSet IsNot Nothing Then WhichQBVerReq = QBSessionManager.DoRequests(requestMsgSet)
            ' For QBOE the host response is not parsed; qbMaj and qbMin are worked out again from
            ' QBMaxVer after the label.
            If DoingQBOE Then
                qbMaj = qbXMLMaxVerMajor
                qbMin = qbXMLMaxVerMinor
                GoTo SkipGoodVersionTest
            End If

            On Error GoTo EndNow

EndOpen:

            ' Resume Next keeps a missing or empty host response, for example when WhichQBVerReq
            ' is Nothing, from jumping to EndNow; the fields simply stay empty.
            On Error Resume Next
            resp = WhichQBVerReq.ResponseList.Count
            Response = WhichQBVerReq.ResponseList(0)
            HostResponse = Response.Detail()

            resp = ""
            QBMajS = ""
            QBMinS = ""

            resp = HostResponse.ProductName
            QBMajS = HostResponse.MajorVersion
            QBMinS = HostResponse.MinorVersion
            fnDebug("QuickBooks Open QuickBooks Desktop Product=" & resp & " " & QBMajS & " " & QBMinS, 5, False, True, True, False, False)

            SupportedVersions = HostResponse.SupportedQBXMLVersionList
            On Error GoTo BadVersionHost
            GoTo SkipGoodVersionTest

BadVersionHost:
            Resume SkipGoodVersionTest

SkipGoodVersionTest:
            fnDebug("QuickBooks Open maxver=" & CStr(QBMaxVer) & " " & CStr(QBFCLatestVersion), 5, False, True, True, False, False)
            On Error GoTo EndNow

            ' QBMaxVer is split at the first dot into major and minor. For example "13.0" with a
            ' maximum of 12.0 is capped to 12.0, and "12.5" with a maximum of 12.0 is also capped
            ' to 12.0 by the last branch. With no dot, such as "10", the minor becomes 0.
            iCtr = InStr(QBMaxVer, ".")
            QBMinS = 0
            resp = QBMaxVer
            If iCtr > 0 Then
                resp = Left(QBMaxVer, iCtr - 1)
                QBMinS = Mid(QBMaxVer, iCtr + 1)
            End If

            If Val(resp) > qbXMLMaxVerMajor Then
                resp = CStr(qbXMLMaxVerMajor)
                QBMinS = CStr(qbXMLMaxVerMinor)
            ElseIf Val(resp) < qbXMLMaxVerMinor Then
            ElseIf Val(QBMinS) > qbXMLMaxVerMinor And Val(resp) > qbXMLMaxVerMajor Then
                resp = CStr(qbXMLMaxVerMajor)
                QBMinS = CStr(qbXMLMaxVerMinor)
            ElseIf Val(QBMinS) > qbXMLMaxVerMinor And Val(resp) = qbXMLMaxVerMajor Then
                resp = CStr(qbXMLMaxVerMajor)
                QBMinS = CStr(qbXMLMaxVerMinor)
            End If

            qbMaj = Val(resp)
            qbMin = Val(QBMinS)


SkipGoodVersionTest2:

            ' For QBOE, a major version below 4 marks IncludeRetEl as unsupported and a major
            ' version above 7 is lowered to 6, so 13 becomes 6.
            If DoingQBOE Then
                If qbMaj < 4 Then
                    IncludeRetElNOTSupported = True
                End If
                If qbMaj > 7 Then
                    qbMaj = 6
                End If
            End If

            fnDebug("QuickBooks Opening as " & CStr(qbMaj) & "." & CStr(qbMin) & "OE=" & DoingQBOE, 5, False, True, True, False, False)


            ' A major version of 0, for example from an empty QBMaxVer, defaults to 8; this runs
            ' after the QBOE cap.
            If qbMaj = 0 Then qbMaj = 8

            ' With pClear False the call returns True here and skips edition, lengths, company and
            ' preferences; FinishUp then sets QBOpened True.
            If pClear = False Then
                fnDebug("QuickBooks Open Clear Not Exiting ", 5, False, True, True, False, False)
                QBOpen = True
                GoTo FinishUp
            End If

            ' Edition codes: QBOE 5, US 0, CA 2, UK 1, any other country 3.
            QBEdition = 0
            If DoingQBOE Then
                QBEdition = 5
            ElseIf QBAPIV3Cl.QBCountry = "US" Then
            ElseIf QBAPIV3Cl.QBCountry = "CA" Then
                QBEdition = 2
            ElseIf QBAPIV3Cl.QBCountry = "UK" Then
                QBEdition = 1
            Else
                QBEdition = 3
            End If

            InvoiceAdd = New Invoice
            s9 = QBGetMaxLen(Len(InvoiceAdd.DocNumber), "")
            iDocNumMaxLen = Val(s9)
            QBAPIV3Cl.CustomerAdd = New Customer

            NameMaxLen = QBGetMaxLen(Len(QBAPIV3Cl.CustomerAdd.DisplayName), "")

            ' If the limit lookup gives nothing usable, the customer name limit falls back to 100
            ' for QBOE or 41 otherwise; the DocNumber limit falls back to 11.
            If NameMaxLen < 1 Then

                If DoingQBOE Then NameMaxLen = 100 Else NameMaxLen = 41

            End If
            QBMaxAddrLen = 100 '100 for service here
            If iDocNumMaxLen = 0 Then iDocNumMaxLen = 11

            ' QBOpened is set before the company query so the calls below see an open connection;
            ' FinishUp overwrites it with QBOpen, so a later failure leaves it False.
            QBOpened = True
            ReqMinLen = 100

            QBAPIV3Cl.ItemServiceAdd = New Intuit.Ipp.Data.Item

            s0 = ""

            ' s0 is empty, so ItemMaxLen always starts at 0 and becomes 31, or 100 for QBOE.
            ItemMaxLen = Val(s0)
            If ItemMaxLen = 0 Then ItemMaxLen = 31

            If DoingQBOE Then
                If ItemMaxLen = 31 Then ItemMaxLen = 100

            End If

            fnDebug("QuickBooks Open ItemMaxLen=" & CStr(ItemMaxLen), 5, False, True, True, False, False)
            If DoingQBOE Then
                If ItemMaxLen = 31 Then
                    ItemMaxLen = 100
                    fnDebug("QuickBooks Open ItemMaxLen Fixed Now=" & CStr(ItemMaxLen), 5, False, True, True, False, False)
                End If
            End If
            fnDebug("QuickBooks Open AFter ItemMaxLen Fixed Now=" & CStr(ItemMaxLen), 5, False, True, True, False, False)



            CompanyQuery = New Intuit.Ipp.Data.Company

            fnDebug("QuickBooks Open before req ", 5, False, True, True, False, False)

            ' If the company query returns Nothing, the open fails with QBOpen still False and
            ' pOutReason set by the query.
            CompanyRetList = QBAPIV3Cl.QBAPICompanyQuerySub(Nothing, Nothing, pOutReason)
            If CompanyRetList Is Nothing Then
                GoTo FinishUp
            End If

            fnDebug("QuickBooks Open After req ", 5, False, True, True, False, False)


            ' Picks the company matching QBCompanyName out of the list; with no match the open
            ' fails with "NO Company ".
            CompanyRet = QBGetCompanyRet(CompanyRetList, QBCompanyName, pOutReason)

            If CompanyRet Is Nothing Then
                pOutReason = "NO Company "
                GoTo FinishUp
            End If

            Call ParseCompanyQueryRs(CompanyRet, s2, "")

            fnDebug("QuickBooks Open QuickBooks Company Name=" & QBCompanyName, 5, False, True, True, False, False)

            ' Errors from here on jump to TestTheSceneCAD, which is also the next line to run, so
            ' the invoice and preference setup happens either way.
            On Error GoTo TestTheSceneCAD

            fnDebug("QuickBooks Open B4 Data Ext ", 5, False, True, True, False, False)

TestTheSceneCAD:
            InvoiceAdd = New Invoice ' in case last thing performed was a query

            bQBOthersNotSupported = DoingQBOE

            fnDebug("QuickBooks Open NO CFS ", 5, False, True, True, False, False)

            Call GetQBPreferences(pOutReason)

            orInvoiceLineAdd = New Intuit.Ipp.Data.SalesItemLineDetail

            InvoiceLineAdd = New Intuit.Ipp.Data.SalesItemLineDetail

            On Error Resume Next
            ' Ern and Erd pick up any error left by the steps above; 0 means the line setup raised
            ' nothing.
            Ern = Err.Number
            Erd = Err.Description
            On Error GoTo EndNow
            bQBLineDEsNotSupported = True

            fnDebug("QuickBooks Open Line Data Extent test  " & Ern & " " & Erd, 5, False, True, True, False, False)

            ' Both branches leave line data extensions marked as supported; the Else branch only
            ' logs errors other than qbErrNotInVer.
            If Ern = 0 AndAlso DoingQBOE = False Then
                bQBLineDEsNotSupported = False
            Else
                bQBLineDEsNotSupported = False
                If Ern <> qbErrNotInVer Then
                    Msg = "Line Custom Fields not supported " & Ern & " " & Erd
                    fnDebug(Msg, 5, False, True, True, False, False)
                End If
            End If

            fnDebug("QuickBooks Open Invoice Query ", 5, False, True, True, False, False)

            InvoiceQuery = New Invoice

            bIterationNotSupported = DoingQBOE

            IncludeRetElementsNOTSupported = False

            CustomerQuery = New Customer
            IncludeRetElementsNOTSupported = DoingQBOE

            On Error Resume Next

            ClassAdd = New Intuit.Ipp.Data.Class

            ' Under Resume Next, a failed lookup leaves ClassNameMaxLen at 0 or less, and it then
            ' falls back to 100 for QBOE or 31 otherwise.
            ClassNameMaxLen = QBGetMaxLen(ClassAdd.Name, "")

            On Error GoTo EndNow
            If ClassNameMaxLen <= 0 Then
                If DoingQBOE Then
                    ClassNameMaxLen = 100
                Else
                    ClassNameMaxLen = 31
                End If
            End If

            ' The objects that were only used to measure lengths and test support are released so
            ' later adds start from new objects.
            ClassAdd = Nothing

            InvoiceAdd = Nothing
            InvoiceLineAdd = Nothing
            orInvoiceLineAdd = Nothing

            Doing = ""

            fnDebug("QuickBooks Open Product Limit ToQBVe ", 5, False, True, True, False, False)

            fnDebug("QuickBooks Open PaySalesTax=" & CStr(PaySalesTax), 5, False, True, True, False, False)

            'Inventory Site
            IsInventorySitesSupported = Not DoingQBOE
            QBOpen = True

        End If

' QBOpened always follows the result here, and the aQB lists are loaded only after a successful
' open.
FinishUp:
        QBOpened = QBOpen
        If QBOpen Then aQB.LoadAll()
        fnDebug("QuickBooks Open " & QBOpen & " Inventory Site=" & IsInventorySitesSupported, 5, False, True, True, False, False)
        Exit Function

' The message shows the error number both in decimal and in hex.
EndNow:
        Ern = Err.Number
        Erd = Err.Description

        Msg = "QuickBooks Open Err " & Ern & " hex(" & Hex(Ern) & ") " & Erd
        If DoingQBOE Then
            Msg = Msg & " QuickBooks Online=" & cAppName & " AaaTeXSSI YOUR_APP_ID"
        End If
        fnDebug("QuickBooks Open No QuickBooks Init Err " & Ern & " " & Erd & "--" & QBAPIV3Cl.QBCountry, 5, False, True, True, False, False)

        ' In testing, execution stops in the debugger and L chooses what happens next: 0 retries
        ' the failing statement, 1 returns False, 2 continues after it.
        If MyTesting Then
            L = 0
            Stop
            If L = 0 Then
                Resume
            End If

            If L = 1 Then
                Return False
            End If

            If L = 2 Then
                Resume Next
            End If

        End If

        ' Outside testing, the message becomes pOutReason and the function resumes at FinishUp, so
        ' QBOpened ends as whatever QBOpen held when the error happened.
        pOutReason = Msg

        Resume FinishUp
    End Function
End Class
