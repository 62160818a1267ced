' Looks up QuickBooks Online accounts and creates inventory or service items through the Intuit
' IPP data and query services. The account lookup builds one query statement from whichever search
' argument takes precedence, runs it, and then filters the rows locally by account number or full
' colon path. The item add first queries for an existing item of the same name, builds a new Item,
' and hands it to QBAPIItemAddModCommonSetupSub to fill in accounts, prices and tax codes. Only
' then does it send the item to TheDataService. All routines report problems through the ByRef
' reason string rather than by throwing, and they log through fnDebug.
Imports System
Imports System.Web
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Diagnostics
Imports System.Xml.Serialization

Imports Intuit.Ipp.Exception

Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Security

Imports System.Web.Services.Protocols
Imports System.Web.UI

Imports Intuit.Ipp.Utility

Imports System.Linq
Imports Intuit.Ipp.LinqExtender
Imports DevDefined

Partial Public Class QBAPIV3Cl

    ''' <summary>
    ''' Escapes a value for use inside a single-quoted literal in a query statement; a Nothing value
    ''' yields an empty literal.
    ''' </summary>
    Private Shared Function QBQueryLiteral(ByVal pValue As String) As String
        If pValue Is Nothing Then Return ""
        ' Backslashes are doubled before quotes are escaped, because the other order would double
        ' the backslash added for each quote. For example, O'Brien becomes O\'Brien and a\b
        ' becomes a\\b.
        Return pValue.Replace("\", "\\").Replace("'", "\'")
    End Function

    ''' <summary>
    ''' Returns the accounts that match the first non-empty criterion in the order Id, account
    ''' number, full name, then name. An account type replaces that statement. Every match is also
    ''' appended to the shared AccountsListOf list. On error it still returns whatever was collected
    ''' so far, and pOutReason carries the error text.
    ''' </summary>
    Public Shared Function QBAPIAccountQuerySubSQL(Optional ByVal pFullName As String = "", Optional ByVal pName As String = "", Optional ByVal pContext As Intuit.Ipp.Core.ServiceContext = Nothing, Optional ByVal pId As String = Nothing _
                                                   , Optional ByVal pAccountNo As String = Nothing, Optional ByVal pAccountType As String = Nothing, Optional ByVal pAccountSubType As String = Nothing _
                                                   , Optional ByRef pOutID As String = "", Optional ByVal pOutSyncToken As String = "", Optional ByRef pOutReason As String = "") As List(Of Intuit.Ipp.Data.Account)

        Dim Ndx As Int32 = 0
        Dim myAccount As Intuit.Ipp.Data.Account
        Dim qAccntNo As String
        Dim qFullName As String
        Dim OutSubItem As Intuit.Ipp.Data.Account
        Dim Limit As String
        Dim AccountList As List(Of Intuit.Ipp.Data.Account)
        Dim resultList As Object
        Dim qAccntName As String = ""
        Dim CurAccntNo As String = ""
        Dim CurName As String = ""
        Dim Id As String = pId
        Dim theQueryService As QueryService(Of Account)
        Dim rc As String
        Dim pWhere As String = " WHERE "
        Dim SQLStmt As String = "SELECT * FROM Account "
        Dim resultList2 As Object = Nothing


        AccountList = New List(Of Intuit.Ipp.Data.Account)
        Dim l_Context As Intuit.Ipp.Core.ServiceContext = pContext

        ' Any runtime error in the body jumps to ErrExit, which logs and then resumes at ExitHere,
        ' so callers get a list back instead of an exception.
        On Error GoTo ErrExit
        ' UCase of a missing argument compares equal to an empty string in Visual Basic, so the
        ' account-number filter below stays off when pAccountNo is Nothing.
        qAccntNo = UCase(pAccountNo)
        qFullName = UCase(pFullName)
        pOutReason = ""
        pOutID = ""
        pOutSyncToken = ""
        Limit = QBOGetLimit
        ' A caller-supplied context takes precedence; otherwise the shared theContext is used.
        If l_Context Is Nothing Then
            l_Context = theContext
        End If

        theQueryService = New QueryService(Of Account)(l_Context)
        resultList2 = Nothing
        resultList = Nothing


        ' An Id or an account number identifies at most one account, so the row limit is forced to
        ' 1 for those searches.
        If Not String.IsNullOrEmpty(pId) Then
            SQLStmt = "SELECT * FROM Account WHERE Id = '" & QBQueryLiteral(pId) & "' "
            Limit = "1"
        ElseIf Not String.IsNullOrEmpty(pAccountNo) Then
            SQLStmt = "SELECT * FROM Account WHERE AcctNum = '" & QBQueryLiteral(pAccountNo) & "' "
            Limit = "1"
        ElseIf pFullName <> "" Then
            ' For a colon path such as Expenses:Office, the server query uses only the last
            ' segment, Office. pName is set to the whole path, so the loop below keeps only rows
            ' whose FullyQualifiedName in upper case equals EXPENSES:OFFICE.
            If pFullName.Contains(":") Then
                sAR = Split(pFullName, ":")
                pName = pFullName
                SQLStmt = "SELECT * FROM Account WHERE Name = '" & QBQueryLiteral(sAR(sAR.Length - 1)) & "' "
            Else
                SQLStmt = "SELECT * FROM Account WHERE Name = '" & QBQueryLiteral(pFullName) & "' "
            End If
        ElseIf Not String.IsNullOrEmpty(pName) Then
            ' A name holding a colon is searched by its last segment. Because pName still contains
            ' the colon, the loop then filters on the full qualified name.
            sAR = Split(pName, ":")
            SQLStmt = "SELECT * FROM Account WHERE Name = '" & QBQueryLiteral(sAR(sAR.Length - 1)) & "' "
        Else
            SQLStmt = "SELECT * FROM Account WHERE Name = '" & QBQueryLiteral(pName)
        End If


        ' When an account type is given, it replaces every statement built above, so the server
        ' filters by type alone. Account number or colon-path matching still applies in the loop.
        If Not String.IsNullOrEmpty(pAccountType) Then
            SQLStmt = "SELECT * FROM Account WHERE AccountType = '" & QBQueryLiteral(pAccountType) & "' "
        ElseIf pName <> "" AndAlso Not pName.Contains(":") AndAlso pFullName = "" AndAlso String.IsNullOrEmpty(pId) AndAlso String.IsNullOrEmpty(pAccountNo) Then
            SQLStmt = "SELECT * FROM Account WHERE Name = '" & QBQueryLiteral(pName) & "' "
        ElseIf pName = "" AndAlso pFullName = "" AndAlso String.IsNullOrEmpty(pId) AndAlso String.IsNullOrEmpty(pAccountNo) Then
            SQLStmt = "SELECT * FROM Account"
        End If

        ' The limit is appended as a MaxResults clause. QBOGetLimit supplies it unless an Id or
        ' account number forced it to 1.
        If Limit <> "" Then
            SQLStmt = SQLStmt & " MaxResults " & Limit
        End If

        ' resultList2 is still Nothing at this point, so the query always runs here.
        If resultList2 Is Nothing Then
            resultList2 = theQueryService.ExecuteIdsQuery(SQLStmt)
        End If

        If Not resultList2 Is Nothing Then
            For Each myAccount In resultList2
                ' Account-number searches keep only rows whose number, as returned through
                ' QBGetVal, equals the upper-cased request and is not empty.
                If qAccntNo <> "" Then
                    QBGetVal(myAccount.AcctNum, CurAccntNo, False, False, True)
                    If qAccntNo = CurAccntNo AndAlso CurAccntNo <> "" Then
                        AccountList.Add(myAccount)
                        AccountsListOf.Add(myAccount)
                    End If
                ElseIf pName <> "" AndAlso pName.Contains(":") Then
                    CurName = myAccount.FullyQualifiedName.ToUpper
                    If CurName = UCase(pName) Then
                        AccountList.Add(myAccount)
                        AccountsListOf.Add(myAccount)
                    End If
                Else
                    AccountList.Add(myAccount)
                    AccountsListOf.Add(myAccount)
                End If
            Next myAccount
        End If

ExitHere:
Dim z As String
        z = DeliverMethodNoneCon
        ' The count is logged whenever the list exists; it is created before any error can occur.
        If AccountList IsNot Nothing Then
            z = " cnt=" & AccountList.Count
        End If
        fnDebug("AB API Account Query Sub SQL Exit " & z & " " & pOutReason, 5, False, True, True, False, False)

        Return AccountList

ErrExit:
        ' The error number and description are kept in the shared Ern and Erd fields as well as in
        ' pOutReason.
        Ern = Err().Number
        Erd = Err().Description
        pOutReason = "AB API Account Query Sub SQL Err=" & Ern & " " & Erd
        ' In testing mode execution halts in the debugger, and the value of L picks retrying the
        ' failing line, skipping it, or returning Nothing.
        If MyTesting Then
            L = 0
            Stop
            If L = 0 Then Resume
            If L = 1 Then Resume Next
            If L = 2 Then Return Nothing
        End If
        ' Outside testing, control always goes to ExitHere, so the partial list is logged and
        ' returned.
        Resume ExitHere
    End Function

    ''' <summary>
    ''' Creates an item named pName unless one already exists, and returns True only when the data
    ''' service hands back the created item. If the name already exists, it returns False with
    ''' reason Item Already Exists and puts the existing item, its Id and its SyncToken in the
    ''' output arguments, so callers can treat that case as a lookup.
    ''' </summary>
    Public Shared Function QBAPIItemAddSub(ByRef pOutItem As Intuit.Ipp.Data.Item, ByVal pName As String _
                                                   , ByVal pType As Intuit.Ipp.Data.ItemTypeEnum _
                                                   , Optional ByVal pAccntIncome As String = Nothing _
                                                   , Optional ByVal pAccntIncomeId As String = Nothing _
                                                   , Optional ByVal pAccntCogsExp As String = Nothing _
                                                   , Optional ByVal pAccntCogsExpId As String = Nothing _
                                                   , Optional ByVal pAccntAsset As String = Nothing _
                                                   , Optional ByVal pAccntAssetId As String = Nothing _
                                                   , Optional ByVal pDesc As String = Nothing _
                                                   , Optional ByVal pDescPurchase As String = Nothing _
                                                   , Optional ByVal pPrice As String = Nothing _
                                                   , Optional ByVal pCost As String = Nothing _
                                                   , Optional ByVal pTaxCode As String = Nothing _
                                                   , Optional ByVal pTaxCodeId As String = Nothing _
                                                   , Optional ByVal pTaxCodePurchase As String = Nothing _
                                                   , Optional ByVal pTaxCodePurchaseId As String = Nothing _
                                                   , Optional ByVal pTaxIncludedStr As String = "" _
                                                   , Optional ByVal pTaxable As String = Nothing _
                                                   , Optional ByVal pVendor As String = Nothing _
                                                   , Optional ByVal pVendorId As String = Nothing _
                                                   , Optional ByVal pMPN As String = Nothing _
                                                   , Optional ByVal pActive As String = Nothing _
                                                   , Optional ByVal pParent As String = Nothing _
                                                   , Optional ByVal pParentId As String = Nothing _
                                                   , Optional ByVal pQty As String = Nothing _
                                                   , Optional ByVal pReOrderPoint As String = Nothing _
                                                   , Optional ByVal pDOModIfExists As Boolean = False _
                                                   , Optional ByVal pAddToARandCol As Boolean = True _
                                                   , Optional ByVal pTrackQtyOnHandStr As String = "" _
                                                   , Optional ByVal pInvStartDate As Date = Nothing _
                                                   , Optional ByRef pOutItemAdd As Intuit.Ipp.Data.Item = Nothing _
                                                   , Optional ByRef pOutId As String = "" _
                                                   , Optional ByRef pOutSyncToken As String = "" _
                                                   , Optional ByVal pSKU As String = "" _
                                                   , Optional ByRef pOutReason As String = "" _
                                                   ) As Boolean

        Dim RealMatch As String = Nothing
        Dim ItemList As List(Of Intuit.Ipp.Data.Item)
        pOutItem = Nothing
        QBAPIItemAddSub = False
        Dim Price As Decimal
        Price = Nothing
        pOutReason = ""


        Try

            ' Looks up existing items by pName alone; the other arguments are fixed values chosen
            ' for this existence check.
            ItemList = QBAPIItemQuerySub(pName, Nothing, "", False, Nothing, Nothing, True, True, False, ENMatchCriterion.None, "", "", False, "", False, Nothing, 0, -33, CType(-3, Intuit.Ipp.Data.ItemTypeEnum) _
                                         , Nothing, Nothing, True, pOutId, pOutSyncToken, pOutReason)

            If ItemList IsNot Nothing AndAlso ItemList.Count > 0 Then
                pOutReason = "Item Already Exists " & pName
                pOutItem = ItemList(0)
                pOutId = pOutItem.Id
                pOutSyncToken = pOutItem.SyncToken
                pOutItemAdd = pOutItem
                Return QBAPIItemAddSub
            End If

            ' pOutItemAdd holds the request object until the service succeeds, and then holds the
            ' server's copy.
            pOutItemAdd = New Intuit.Ipp.Data.Item

            pOutItemAdd.Name = pName
            pOutItemAdd.FullyQualifiedName = pName
            pOutItemAdd.Type = pType
            ' TypeSpecified must be True, or XML serialization omits the Type value from the
            ' request.
            pOutItemAdd.TypeSpecified = True

            ' The shared setup fills accounts, prices, tax codes, vendor, parent and quantity
            ' fields. A False result stops the add before anything is sent, and its reason is kept
            ' after the prefix.
            If Not QBAPIItemAddModCommonSetupSub(pOutItemAdd, pName, pType, pAccntIncome, pAccntIncomeId, pAccntCogsExp, pAccntCogsExpId, pAccntAsset, pAccntAssetId, pDesc _
                                       , pDescPurchase, pPrice, pCost, pTaxCode, pTaxIncludedStr, pTaxCodeId, pTaxCodePurchase, pTaxCodePurchaseId, pTaxable, pVendor, pVendorId, Nothing, Nothing _
                                       , pParent, pParentId, pQty, Nothing, False, pAddToARandCol, pTrackQtyOnHandStr, pInvStartDate, pSKU, pOutReason) Then
                pOutReason = " Item Add/Mod item failed " & pName & " " & pOutReason
                Return QBAPIItemAddSub
            End If


        Catch ex2 As Exception
            ' Only this path reaches ExitHere; every other path returns directly, so the exit log
            ' line is written only after an exception before the service call.
            pOutReason = "AB API Item Add Err before Service " & ex2.Message
            GoTo ExitHere
        End Try

        Try

            ' Success is judged solely by the service returning a non-Nothing item.
            pOutItem = TheDataService.Add(pOutItemAdd)
            QBAPIItemAddSub = Not pOutItem Is Nothing


            If QBAPIItemAddSub Then
                ' When pAddToARandCol is set, the new item is also registered in the shared
                ' ItemCollection through AddItemToARandCollection, and that call may add to
                ' pOutReason.
                If pAddToARandCol Then
                    AddItemToARandCollection(pName, pOutItem, pType, Nothing, ItemXndx, True, ItemCollection, pOutReason)
                End If
                pOutId = pOutItem.Id
                pOutSyncToken = pOutItem.SyncToken
                ' The server copy replaces the request object, so callers see the assigned Id and
                ' SyncToken.
                pOutItemAdd = pOutItem
            Else
                pOutReason = " item failed to be created "
            End If
            Return QBAPIItemAddSub


        Catch ex As Exception
            ' The earlier reason is kept after the exception message, so setup messages are not
            ' lost.
            pOutReason = "AB API Item Add Sub Err= " & ex.Message & vbCrLf & pOutReason
            If MyTesting Then
                L = 0
                Stop
            End If


            ' IDS service errors arrive as an inner IdsException. Only the first inner detail is
            ' appended to the reason.
            Dim id As IdsException
            id = TryCast(ex.InnerException, IdsException)
            If id IsNot Nothing Then
                If id.InnerExceptions IsNot Nothing AndAlso id.InnerExceptions.Count > 0 Then
                    pOutReason = pOutReason & vbCrLf & id.Message & vbCrLf & id.InnerExceptions(0).Detail
                End If
            End If

            ' The serialized request is logged so the rejected field values can be inspected.
            If pOutItemAdd IsNot Nothing Then
                fnDebug("Item Request=" & vbCrLf & XmlSerializeObj2String(pOutItemAdd, "", ""), 5, False, True, True, False, False)
            End If

            Return QBAPIItemAddSub
        End Try

ExitHere:
        fnDebug("AB API Item Add Sub Exit " & QBAPIItemAddSub & " " & pOutReason & " Item=" & pName & " Id=" & pOutId & " Sync=" & pOutSyncToken, 5, False, True, True, False, False)
    End Function

    ''' <summary>
    ''' Adds an item the same way as QBAPIItemAddSub, with differences visible in its calls. It
    ''' takes no SKU or tax-included argument, passes no parent to the common setup, and on a
    ''' duplicate name returns False without filling pOutItem, pOutId or pOutSync.
    ''' </summary>
    Public Shared Function QBAPIItemAddSubOld(ByRef pOutItem As Intuit.Ipp.Data.Item, ByVal pName As String _
                                                   , ByVal pType As Intuit.Ipp.Data.ItemTypeEnum _
                                                   , Optional ByVal pAccntIncome As String = Nothing _
                                                   , Optional ByVal pAccntIncomeId As String = Nothing _
                                                   , Optional ByVal pAccntCogsExp As String = Nothing _
                                                   , Optional ByVal pAccntCogsExpId As String = Nothing _
                                                   , Optional ByVal pAccntAsset As String = Nothing _
                                                   , Optional ByVal pAccntAssetId As String = Nothing _
                                                   , Optional ByVal pDesc As String = Nothing _
                                                   , Optional ByVal pDescPurchase As String = Nothing _
                                                   , Optional ByVal pPrice As String = Nothing _
                                                   , Optional ByVal pCost As String = Nothing _
                                                   , Optional ByVal pTaxCode As String = Nothing _
                                                   , Optional ByVal pTaxCodeId As String = Nothing _
                                                   , Optional ByVal pTaxCodePurchase As String = Nothing _
                                                   , Optional ByVal pTaxCodePurchaseId As String = Nothing _
                                                   , Optional ByVal pTaxable As String = Nothing _
                                                   , Optional ByVal pVendor As String = Nothing _
                                                   , Optional ByVal pVendorId As String = Nothing _
                                                   , Optional ByVal pMPN As String = Nothing _
                                                   , Optional ByVal pActive As String = Nothing _
                                                   , Optional ByVal pParent As String = Nothing _
                                                   , Optional ByVal pParentId As String = Nothing _
                                                   , Optional ByVal pQty As String = Nothing _
                                                   , Optional ByVal pReOrderPoint As String = Nothing _
                                                   , Optional ByVal pDOModIfExists As Boolean = False _
                                                   , Optional ByVal pAddToARandCol As Boolean = True _
                                                   , Optional ByVal pTrackQtyOnHandStr As String = "" _
                                                   , Optional ByVal pInvStartDate As Date = Nothing _
                                                   , Optional ByRef pOutItemAdd As Intuit.Ipp.Data.Item = Nothing _
                                                   , Optional ByRef pOutId As String = "" _
                                                   , Optional ByRef pOutSync As String = "" _
                                                   , Optional ByRef pOutReason As String = "" _
                                                   ) As Boolean

        Dim RealMatch As String = Nothing
        Dim ItemList As List(Of Intuit.Ipp.Data.Item)
        QBAPIItemAddSubOld = False
        pOutItem = Nothing
        Dim Price As Decimal
        Price = Nothing
        pOutReason = ""


        Try

            ' The query is called with its output arguments given as fresh empty strings, so
            ' nothing it reports reaches this function's outputs.
            ItemList = QBAPIItemQuerySub(pName, Nothing, "", False, Nothing, Nothing, True, True, False, ENMatchCriterion.None, "", "", False, "", False, Nothing, 0, -33, CType(-3, Intuit.Ipp.Data.ItemTypeEnum) _
                                         , Nothing, Nothing, False, "", "", "")

            If ItemList IsNot Nothing AndAlso ItemList.Count > 0 Then
                pOutReason = "Item Already Exists " & pName
                Return QBAPIItemAddSubOld
            End If

            pOutItemAdd = New Intuit.Ipp.Data.Item

            pOutItemAdd.Name = pName
            pOutItemAdd.FullyQualifiedName = pName
            pOutItemAdd.Type = pType
            pOutItemAdd.TypeSpecified = True

            ' Empty strings stand in for the tax-included flag and SKU, and Nothing stands in for
            ' the parent name and Id, so those fields are not set from this routine.
            If Not QBAPIItemAddModCommonSetupSub(pOutItemAdd, pName, pType, pAccntIncome, pAccntIncomeId, pAccntCogsExp, pAccntCogsExpId, pAccntAsset, pAccntAssetId, pDesc _
                                       , pDescPurchase, pPrice, pCost, pTaxCode, "", pTaxCodeId, pTaxCodePurchase, pTaxCodePurchaseId, pTaxable, pVendor, pVendorId, Nothing, Nothing _
                                       , Nothing, Nothing, pQty, Nothing, False, pAddToARandCol, pTrackQtyOnHandStr, pInvStartDate, "", pOutReason) Then
                pOutReason = " Item Add/Mod Common failed " & pName & " " & pOutReason
                Return QBAPIItemAddSubOld
            End If


        Catch ex2 As Exception
            pOutReason = "AB API Item Add Err before Service " & ex2.Message
            GoTo ExitHere
        End Try

        Try

            ' As in QBAPIItemAddSub, a non-Nothing result from the data service is the only
            ' success test.
            pOutItem = TheDataService.Add(pOutItemAdd)
            QBAPIItemAddSubOld = Not pOutItem Is Nothing


            If QBAPIItemAddSubOld Then
                If pAddToARandCol Then
                    AddItemToARandCollection(pName, pOutItem, pType, Nothing, ItemXndx, True, ItemCollection, pOutReason)
                End If
                pOutId = pOutItem.Id
                ' Unlike QBAPIItemAddSub, pOutItemAdd is left as the request object here; only the
                ' Id and SyncToken are copied out.
                pOutSync = pOutItem.SyncToken
            Else
                pOutReason = " item failed to be created "
            End If
            Return QBAPIItemAddSubOld


        Catch ex As Exception
            pOutReason = "AB API Item Add Sub Err= " & ex.Message & vbCrLf & pOutReason
            If MyTesting Then
                L = 0
                Stop
            End If


            Dim id As IdsException
            id = TryCast(ex.InnerException, IdsException)
            If id IsNot Nothing Then
                If id.InnerExceptions IsNot Nothing AndAlso id.InnerExceptions.Count > 0 Then
                    pOutReason = pOutReason & vbCrLf & id.Message & vbCrLf & id.InnerExceptions(0).Detail
                End If
            End If

            If pOutItemAdd IsNot Nothing Then
                fnDebug("Item Request=" & vbCrLf & XmlSerializeObj2String(pOutItemAdd, "", ""), 5, False, True, True, False, False)
            End If

            Return QBAPIItemAddSubOld
        End Try

' Reached only from the pre-service exception handler; the returned value there is the initial
' False.
ExitHere:
        fnDebug("AB API Item Add Sub Exit " & QBAPIItemAddSubOld & " " & pOutReason & " Item=" & pName & " Id=" & pOutId & " Sync=" & pOutSync, 5, False, True, True, False, False)
    End Function


End Class
