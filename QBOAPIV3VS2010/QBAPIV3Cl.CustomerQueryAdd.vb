' Looks up payment methods and customers in QuickBooks Online and adds customers, creating any
' missing parents along a colon-separated name path first. Both query routines build a query
' string, preferring an id over a name and returning everything when both are empty. They hand
' back a list and a reason string instead of throwing. The add routine splits a full name such as
' "A:B:C", finds or recursively adds the parent path, fills a new Customer through the shared
' add/mod helper and saves it through TheDataService. It returns the new Id and SyncToken through
' ByRef outputs. Errors go to fnDebug and the shared error dialog, whose answer is read back from
' RetB.
#Region "Directives"
Imports System
Imports System.Collections.Generic
Imports System.Linq
Imports System.Web
Imports System.Xml.Serialization
Imports System.Data.SqlClient


Imports System.EventLog

Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.LinqExtender
Imports Intuit.Ipp.DataService

#End Region

Partial Public Class QBAPIV3Cl

    '***********************************************************************************************************
    ' This routine does payment method query by name or id; leave the one not needed empty.
    ' If both are empty, all payment methods are returned. If an id is given, the id is used. Name is exact.
    '***********************************************************************************************************
    Public Shared Function QBAPIPaymentMethodQuery(ByVal pName As String,
                    Optional pContext As Intuit.Ipp.Core.ServiceContext = Nothing,
                    Optional ByVal pId As String = Nothing,
                    Optional ByRef pOutReason As String = "") _
                    As List(Of Intuit.Ipp.Data.PaymentMethod)


        Dim Id As String = pId
        Dim sqlStmt As String = Nothing
        Dim ListQ As List(Of Intuit.Ipp.Data.PaymentMethod) = New List(Of Intuit.Ipp.Data.PaymentMethod)
        ' The query service uses the caller's context when one is given, otherwise the shared
        ' theContext.
        Dim myQBV3QueryService = New QueryService(Of PaymentMethod)(If(pContext, theContext))
        Dim myRetCntI As Object = Nothing
        Dim myRetCnt As Object = Nothing
        Dim myCnt As String = Nothing
        ' Cleared first so callers see an empty reason unless a lookup misses or a query fails.
        pOutReason = ""
        Try
            ' With neither name nor id the result is every payment method. In the web app the list
            ' comes from RestHelper; otherwise the query result is copied in.
            If String.IsNullOrEmpty(pName) AndAlso String.IsNullOrEmpty(pId) Then
                sqlStmt = "SELECT * FROM PaymentMethod "
                myRetCnt = myQBV3QueryService.ExecuteIdsQuery(sqlStmt)
                If ThisIsAWebApp Then
                    ListQ = RestHelper.getPaymentMethodList(GetMyRestProfile())
                Else
                    ListQ.AddRange(myRetCnt)
                End If
                Return ListQ
            ElseIf Not String.IsNullOrEmpty(pId) Then   ''if an id is given, then do get on the id
                ' Single quotes in the id are escaped with a backslash so they cannot end the
                ' quoted literal early.
                sqlStmt = "SELECT * FROM PaymentMethod WHERE Id = '" & Replace(pId, "'", "\'") & "' MaxResults 1"
            Else
                sqlStmt = "SELECT * FROM PaymentMethod WHERE Name = '" & MakeProper(pName) & "' MaxResults 1"
            End If

            Try
                ' FirstOrDefault gives Nothing when no row matches, which is reported as not found
                ' rather than as an error.
                Dim myRec As Intuit.Ipp.Data.PaymentMethod = myQBV3QueryService.ExecuteIdsQuery(sqlStmt).FirstOrDefault
                If myRec IsNot Nothing Then
                    ListQ.Add(myRec)
                Else
                    pOutReason = "Payment Method not found " & pName
                End If

            Catch ex As System.Exception
                ' This inner handler catches only the lookup itself and adds the failing query
                ' text to the reason. The outer handler catches everything else.
                pOutReason = "abapi Payment Method query failed " & ex.Message & " SQL=" & sqlStmt
            End Try
        Catch ex As System.Exception
            pOutReason = "abapi PaymentMethod query failed " & ex.Message
            pOutReason = "abapi PaymentMethod query failed " & ex.Message
        End Try

        ' Logged at level 5 with the count and reason; the list is returned even when empty.
        myCnt = "No Payment Method"
        If ListQ IsNot Nothing Then
            myCnt = " cnt=" & ListQ.Count
        End If
        fnDebug("AB API Payment Method Query Exit " & myCnt & pOutReason, 5)

        Return ListQ

    End Function	'' QBAPIPaymentMethodQuery
    '***********************************************************************************************************
    ' This function does Customer Query and returns then in a Customer List. The first Customer is in pOutRet.Also, pOutId & pOutSyncToken are populated from it. So, pOutId & pOutSyncToken need to be initialized
    ' This routine does either name or id query
    ' It's GET thus cannot do both
    ' If both id and name are passed, id is used.
    ' To be used by other routines like add, mod or del customer
    ' defaults to array in customer list.
    '***********************************************************************************************************
    Public Shared Function QBAPICustomerQuerySub(ByVal pName As String,
                                      Optional ByVal pId As String = Nothing,
                                      Optional ByRef pOutRet As Intuit.Ipp.Data.Customer = Nothing,
                                      Optional ByRef pOutId As String = "",
                    Optional ByRef pOutSyncToken As String = "",
                    Optional ByRef pOutReason As String = "") _
                    As List(Of Intuit.Ipp.Data.Customer)


        Dim Id As String = pId
        Dim sqlLimit As String
        Dim sqlStmt As String = Nothing
        Dim myRetCnt As Object
        Dim Id2 As Object
        Dim myQBV3QueryService As QueryService(Of Customer)
        Dim ListQ As List(Of Intuit.Ipp.Data.Customer) = New List(Of Intuit.Ipp.Data.Customer)
        Dim myCnt As String = Nothing

        ' Starts with the configured default limit. Single-record lookups below override it with
        ' "1", and an empty limit drops the MaxResults clause entirely.
        sqlLimit = QBOGetLimit

        On Error GoTo QueryErr
        ' Outputs are reset before any work, so after a failure callers see Nothing and empty
        ' strings rather than values left over from an earlier call.
        pOutRet = Nothing
        pOutId = ""
        pOutSyncToken = ""

        ' Makes sure the shared customer arrays exist (pVal -33 means the current CustomerNdx is
        ' used) before any query result might be stored in them.
        Call CheckCustomerBounds(False, 500, 100, -33, False, False, "")

        myQBV3QueryService = New QueryService(Of Customer)(theContext)
        myRetCnt = Nothing
        Id2 = Nothing
        pOutReason = ""
        If String.IsNullOrEmpty(pName) AndAlso String.IsNullOrEmpty(pId) Then
            sqlStmt = "SELECT * FROM Customer  "
            sqlLimit = QBOGetLimit
            ' In the web app the full list comes straight from RestHelper and is returned at once,
            ' skipping the id, token and first-record outputs and the exit log.
            If (ThisIsAWebApp) Then
                myRetCnt = myQBV3QueryService.ExecuteIdsQuery(sqlStmt)
                ListQ = RestHelper.getCustomerList(GetMyRestProfile())
                Return ListQ
            End If
        ElseIf Not String.IsNullOrEmpty(pId) Then
            sqlStmt = "SELECT * FROM Customer WHERE Id = '" & Replace(pId, "'", "\'") & "' "
            sqlLimit = "1"
        ElseIf pName.Contains(":") Then
            sqlStmt = "SELECT * FROM Customer WHERE FullyQualifiedName = '" & MakeProper(pName) & "' "
            sqlLimit = "1"
        Else
            sqlStmt = "SELECT * FROM Customer WHERE DisplayName = '" & MakeProper(pName) & "' "
            sqlLimit = "1"
        End If

        If sqlLimit <> "" Then
            sqlStmt = sqlStmt & " MaxResults " & sqlLimit
        End If
        myRetCnt = myQBV3QueryService.ExecuteIdsQuery(sqlStmt)
        If myRetCnt IsNot Nothing Then
            ' The ByRef pOutRet doubles as the loop variable, so it briefly holds the last record;
            ' QueryExit resets it to the first one.
            For Each pOutRet In myRetCnt
                ListQ.Add(pOutRet)
            Next
        End If

        ' Id and SyncToken come from the first record. An update needs both, and a parent lookup
        ' by the add routine uses pOutId as the parent's id.
        If Not aIsNothingOrEmpty(ListQ) Then
            pOutId = ListQ(0).Id
            pOutSyncToken = ListQ(0).SyncToken
        End If

' Reached both on normal completion and through Resume from the error handler, so the first-record
' output and the log always run.
QueryExit:
        myCnt = "None "
        If Not aIsNothingOrEmpty(ListQ) Then
            myCnt = " cnt=" & ListQ.Count
            pOutRet = ListQ.Item(0) '' get 1st one
        End If

        fnDebug("AB API CUstomer Query Sub Exit " & myCnt & " " & pOutReason)
        Return ListQ

QueryErr:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Customer Query Sub Err=" & Ern & " " & Erd
        ' When testing, execution stops in the debugger and L picks the outcome: 0 retries the
        ' failing line, 1 skips it, 2 returns Nothing.
        If (MyTesting) Then
            L = 0   '' 0 to resume same line
            Stop

            If L = 0 Then
                Resume
            End If
            If L = 1 Then
                Resume Next     ''skip
            End If
            If L = 2 Then Return Nothing
        End If
        fnDebug(Msg)
        pOutReason = Msg
        ' The dialog's answer ends up in RetB; Cancel only sets the status text, and the routine
        ' still resumes at QueryExit with whatever was collected.
        DoErrorsNoReturnStd(Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True)
        If RetB = MsgBoxResult.Cancel Then
            formMainlblMsgText = "Operation aborted (CUQ38)"
        End If
        Resume QueryExit

    End Function	'' QBAPICustomerQuerySub

    Shared Function QBAPICustomerAddSub(ByVal pName As String,
        Optional ByVal pDisplayName As String = "",
            Optional ByRef pOutCustomer As Intuit.Ipp.Data.Customer = Nothing,
    Optional ByVal pLName As String = Nothing,
    Optional ByVal pFName As String = Nothing,
    Optional ByVal pMName As String = Nothing,
    Optional ByVal pTitle As String = "",
    Optional ByVal pSuffix As String = "",
    Optional ByVal pCompany As String = Nothing,
    Optional ByVal pParent As String = Nothing,
    Optional ByVal pParentId As String = Nothing,
    Optional ByVal pPhone As String = Nothing,
    Optional ByVal pPhoneAlt As String = Nothing,
    Optional ByVal pPhoneMobile As String = Nothing,
    Optional ByVal pFax As String = Nothing,
    Optional ByVal pBAddrAR() As String = Nothing,
    Optional ByVal pSAddrAR() As String = Nothing,
    Optional ByVal pEmail As String = Nothing,
    Optional ByVal pWeb As String = Nothing,
    Optional ByVal pActive As String = Nothing,
    Optional ByVal pContact As String = Nothing,
    Optional ByVal pContactAlt As String = Nothing,
    Optional ByVal pTaxCode As String = Nothing,
    Optional ByVal pTaxCodeId As String = Nothing,
    Optional ByVal pIsTaxableStr As String = "",
    Optional ByVal pNotes As String = Nothing,
    Optional ByVal pIsJob As Boolean = False,
    Optional ByVal pBillWithParent As Boolean = False,
    Optional ByVal pPaymentMethod As String = Nothing,
    Optional ByVal pPaymentMethodId As String = Nothing,
    Optional ByVal pTerms As String = Nothing,
    Optional ByVal pTermsId As String = Nothing,
    Optional ByVal pDeliveryMethod As String = Nothing,
    Optional ByVal pResaleNum As String = Nothing,
    Optional ByVal pAccntNo As String = Nothing,
    Optional ByVal pType As String = "",
    Optional ByRef pOutInTypeId As String = "",
    Optional ByVal pLimit As String = "",
    Optional ByVal pOpenBalStr As String = "",
    Optional ByVal pOpenBalDate As System.DateTime = #12:00:00 AM#,
    Optional ByRef pOutID As String = "",
    Optional ByRef pOutSyncToken As String = "",
    Optional ByVal pAddParents As Boolean = True,
    Optional ByVal pNew As Boolean = True,
    Optional ByVal pAddToARandCol As Boolean = False,
    Optional ByRef pOutReason As String = "") As Boolean


        Dim lAccessToken As String
        Dim lAccessTokenSecret As String
        Dim lConsumerKey As String
        Dim lConsumerSecret As String
        Dim myContext As Intuit.Ipp.Core.ServiceContext
        Dim ListQ As List(Of Intuit.Ipp.Data.Customer)
        Dim myDataService As Intuit.Ipp.DataService.DataService
        Dim ndx As Integer = 0
        Dim currentLevel As Integer

        ' Static, so it survives across calls, including the recursive parent adds, which pass
        ' pNew False; only a call with pNew True resets it.
        Static MyCustNdx As Integer = 0

        Dim myCustomer As Intuit.Ipp.Data.Customer

        Dim sParentCustomerName As String = ""
        Dim sParentId As String

        Dim pOutRet As Intuit.Ipp.Data.Customer
        Dim tName As String = ""
        Dim mySarr() As String
        Dim ThisParName As String = ""
        Dim SearchString As String = ""
        Dim MaxLevel As Short
        Dim PrevParent As String
        Dim PrevParentLevel As Short
        Dim PrevName As String = ""
        Dim lRealmId As String
        Dim abFoundCustomer As Boolean = False
        Dim LastCustomer As String = ""
        Dim TotBal As Decimal


        PrevParentLevel = 0
        MaxLevel = 10
        ' PrevParent starts as the caller's parent id and is overwritten with the id of the found
        ' or newly added parent, which is then given to the fill helper.
        PrevParent = pParentId
        currentLevel = 0
        pOutRet = Nothing
        myDataService = Nothing
        myContext = Nothing

        pOutReason = ""
        lRealmId = ""
        lAccessToken = ""
        lAccessTokenSecret = ""
        lConsumerKey = ""
        lConsumerSecret = ""
        ListQ = Nothing

        On Error GoTo AddSubErr
        pOutID = ""
        pOutSyncToken = ""
        pOutCustomer = Nothing
        ' In the web app with no shared context, the housekeeper builds one; if that fails the
        ' routine returns False before touching any name.
        If ThisIsAWebApp Then
            Dim RealmId As String = GetMyRestProfile.RealmId
            pOutCustomer = Nothing

            '' First check if the customer exists

            If theContext Is Nothing Then
                If Not QBAPIHouseKeeper(lRealmId, lAccessToken, lAccessTokenSecret, lConsumerKey, lConsumerSecret, myContext, myDataService, False, Nothing, pOutReason) Then   ''1 call makes all
                    Return abFoundCustomer
                End If
            End If
        End If

        If pNew Then
            MyCustNdx = 0
        End If

        sParentCustomerName = ""
        tName = Replace(Replace(tName, " :", ":"), ": ", ":")

        If Len(ThisParName) = 0 Then
            ThisParName = Trim(tName)
        End If
        If Len(pName) > 0 Then
            ' Spaces around colons are removed, so "A : B" becomes "A:B" before splitting into
            ' levels.
            tName = Replace(Replace(Trim(pName), " :", ":"), ": ", ":")
        End If

        'This is the full name
        SearchString = tName

        mySarr = Split(SearchString, ":")   ''worked ok in testing: ABC:
        ' The upper bound of the split is the depth: "A:B:C" gives 2, so "C" is the customer to
        ' add and "A:B" is its parent path.
        currentLevel = UBound(mySarr)

        For ndx = 0 To currentLevel
            mySarr(ndx) = Trim(mySarr(ndx))
        Next

        ' A negative upper bound means the split produced no segments; this is reported as a blank
        ' name and nothing is added.
        If currentLevel < 0 Then
            Msg = "Cust record has Blank name " & InCnt
            pOutReason = Msg
        Else
            LastCustomer = mySarr(currentLevel)
            If MyCustNdx < 0 Then
                MyCustNdx = 0     ''safeguard in case
            Else
                MyCustNdx = MyCustNdx + 1

                sParentId = ""
                ' Only sub-customers look for a parent; a top-level name is added directly.
                If currentLevel > 0 Then    ''customer on 1st level not to be added if doesn't exist
                    '' Check if it's Sub-Customer and the Parent doesn't exist.
                    ndx = Len(SearchString) '' look for last ":"
                    ' Scans back to the last colon. For "A:B:C" (length 5) it stops at position 4,
                    ' so Left(...,3) below yields the parent path "A:B".
                    Do While (ndx > 0)
                        If Mid(SearchString, ndx, 1) = ":" Then
                            Exit Do
                        End If
                        ndx = ndx - 1
                    Loop
                    sAR = Split(SearchString, ":")     ''want the last one
                    If sAR.Length > 0 Then
                        PrevName = sAR(sAR.Length - 1)
                    End If
                    sParentCustomerName = Left(SearchString, ndx - 1)
                    If pAddParents Then
                        ' Searches for the parent by its full path; a path that still has a colon
                        ' matches on FullyQualifiedName. When found, its id lands in PrevParent.
                        ListQ = QBAPICustomerQuerySub(sParentCustomerName, sParentId, pOutRet, PrevParent, , pOutReason)
                        ' Turns the placeholder tokens in the notes back into real line breaks and
                        ' tabs before they are copied to a parent or the customer.
                        pNotes = Replace(Replace(Replace(Replace(pNotes, NLc, vbCrLf), CRc, vbCr), LFc, vbLf), Tabc, vbTab)
                        If (aIsNothingOrEmpty(ListQ)) Then
                            Dim OutRet As String

                            Dim pOpenBalDate2 As System.DateTime = #12:00:00 AM#
                            OutRet = ""
                            ' Adds the missing parent with pAddParents True, so grandparents are
                            ' created the same way, one level at a time. It passes no phones,
                            ' email, opening balance or account number. pNew is False so the
                            ' static counter keeps running, and the new parent's id comes back
                            ' through PrevParent.
                            If Not QBAPICustomerAddSub(sParentCustomerName, "", pOutCustomer, pLName, pFName, pMName, pTitle, pSuffix, pCompany, "", PrevParent, Nothing, Nothing, Nothing, Nothing, pBAddrAR, pSAddrAR, Nothing, pWeb, pActive, pContact, pContactAlt, pTaxCode, pTaxCodeId, pIsTaxableStr, pNotes, False, False, pPaymentMethod, Nothing, pTerms, pTermsId, pDeliveryMethod, pResaleNum, Nothing, "", OutRet, "", "", pOpenBalDate2, PrevParent, "", True, False, False, pOutReason) Then
                                ' A failed parent add stops the whole add unless the error dialog
                                ' left RetB at Yes or Cancel.
                                If RetB <> MsgBoxResult.Yes And RetB <> MsgBoxResult.Cancel Then
                                    'Problem adding Parent
                                    GoTo AddSubExit
                                End If
                            End If
                            tName = Trim(mySarr(currentLevel))  '' 0 based 
                        End If
                    End If
                ElseIf currentLevel = 0 Then
                    sParentCustomerName = ""
                    tName = Trim(mySarr(currentLevel))  '' 0 based 
                End If

                myCustomer = New Intuit.Ipp.Data.Customer

                ' The shared helper fills myCustomer from the arguments, with PrevParent as the
                ' parent id; if it reports failure nothing is sent to the service.
                If Not QBAPICustomerAddModCommonSub(myCustomer, pName, pLName, pFName, pMName, pTitle, pSuffix, pDisplayName, False, pCompany, pParent, PrevParent,
            Nothing, pPhone, pPhoneAlt, pPhoneMobile, pFax, pBAddrAR, pSAddrAR,
            pEmail, pWeb, pActive, pContact, pContactAlt, pTaxCode, pTaxCodeId, pIsTaxableStr,
                                            pNotes, pIsJob, pBillWithParent, pPaymentMethod, pPaymentMethodId, pTerms, pTermsId, pDeliveryMethod, pResaleNum, pAccntNo, pType, pOutInTypeId, True, True, Nothing, pOutReason) Then
                    pOutReason = "Add/mod customer failed " & pOutReason
                Else
                    If (aIsNotNil(pOpenBalStr)) Then
                        ' If the balance text does not parse, TryParse leaves TotBal at 0, so an
                        ' unparsable "abc" still sets a zero balance with BalanceSpecified True.
                        Decimal.TryParse(pOpenBalStr, TotBal)
                        myCustomer.Balance = TotBal
                        myCustomer.BalanceSpecified = True
                    End If


                    WhereAt = "CAS, TRY ADD "


                    ' The service returns the saved customer carrying its server-assigned Id and
                    ' SyncToken; abFoundCustomer becomes True only when that result is not
                    ' Nothing.
                    pOutCustomer = TheDataService.Add(Of Intuit.Ipp.Data.Customer)(myCustomer)


                    If Not pOutCustomer Is Nothing Then
                        pOutID = pOutCustomer.Id  '' needed if update by id is used. 
                        pOutSyncToken = pOutCustomer.SyncToken
                        abFoundCustomer = True
                        If pAddToARandCol Then
                            ' When requested, the created customer is passed on together with the
                            ' current CustomerNdx.
                            Call AddCustomerToARFromRet(pOutCustomer, CustomerNdx, True, Nothing, True, "", pOutReason)
                        End If

                    End If
                End If
            End If
        End If

AddSubExit:
        fnDebug("AB API Customer Add Sub Exit " & abFoundCustomer & " " & pOutReason & " Parent=" & pParent & " ParentId=" & pParentId & " My ParentId=" & PrevParent)
        Return abFoundCustomer

AddSubErr:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "AB API Customer Add Sub Err=" & Ern & " " & Erd & " Name=" & pName
        V = Err
        ' Dumps both the customer being built and any returned customer as XML, so the log shows
        ' exactly what was sent.
        If myCustomer Is Nothing Then
            fnDebug("My Customer is nothing ")
        Else
            fnDebug("My Customer=" & vbCrLf & XmlSerializeObj2String(myCustomer))
        End If

        If pOutCustomer Is Nothing Then
            fnDebug("pOut Customer is nothing ")
        Else
            fnDebug("pOut Customer=" & vbCrLf & XmlSerializeObj2String(pOutCustomer))
        End If

        pOutReason = Msg    '' may want to add this name to the error log
        If MyTesting Then
            L = 0   '' 0 to resume same line
            Stop

            If L = 0 Then
                ' When testing, L picks the outcome: 0 retries the failing line, 1 jumps to the
                ' exit, 2 continues after it.
                Resume
            End If
            If L = 1 Then
                Resume AddSubExit     ''skip
            End If
            If L = 2 Then Resume Next
        End If
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True)
        ' Outside testing, any runtime error makes the routine return False through AddSubExit.
        abFoundCustomer = False
        Resume AddSubExit

    End Function	'' QBAPICustomerAddSub

End Class
'' QBV3AttachableServiceWrapper.vb
