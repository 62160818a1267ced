' Queries the Intuit IPP Item entity and returns the matching items as a List(Of Item), with the
' chosen item, its Id and its SyncToken passed back through ByRef parameters. QBAPIItemQuerySub
' builds a query from an Id, a name, a SKU or caller SQL, escapes values with EscapeQueryValue,
' appends a MaxResults limit, and runs it through a QueryService bound to the shared theContext. A
' colon-separated full name is queried by its last segment and then filtered on
' FullyQualifiedName. Calls can also reset the shared per-type collections and add results to the
' shared item arrays and ItemCollection. An unfiltered fetch in a web app goes through RestHelper,
' and QBAPIItemQuerySubOld follows the same flow without SKU, Id or SyncToken.
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.QueryFilter

Imports System.Web

Imports System.ComponentModel

Partial Public Class QBAPIV3Cl

#Region "Items"

    ''' <summary>
    ''' Backslashes are doubled before quotes are escaped, so the backslash added for a quote is not
    ''' doubled again. Example: O'Brien\Co becomes O\'Brien\\Co. Nothing is returned as Nothing.
    ''' </summary>
    Private Shared Function EscapeQueryValue(ByVal pValue As String) As String
        If pValue Is Nothing Then Return pValue
        Return pValue.Replace("\", "\\").Replace("'", "\'")
    End Function

    Public Shared Function QBAPIItemQuerySub(ByVal pName As String, Optional ByVal pId As String = Nothing, Optional ByVal pSQL As String = "",
                                             Optional ByVal pFirstOrDefault As Boolean = False,
                                             Optional ByVal pType As ItemTypeEnum = Nothing,
                                             Optional ByRef pCol As Collection = Nothing, Optional ByVal pDoAddColBol As Boolean = True,
                                             Optional ByVal pDoCol As Boolean = True,
                                             Optional ByVal pClearBaseCols As Boolean = False, Optional ByVal pMatchCriteria As ENMatchCriterion = ENMatchCriterion.LikeCriteria,
                                             Optional ByVal pNameStartsWith As String = "",
                                             Optional ByVal pNameEndsWith As String = "", Optional pSubnameMatch As Boolean = False,
                                             Optional ByVal pSKU As String = "", Optional ByVal pForceClearColBase As Boolean = False, Optional ByVal pOrTypeAR() As ItemTypeEnum = Nothing,
                                             Optional ByRef pOutCnt As Integer = 0,
                                             Optional ByRef pOutItemNdx As Integer = -33,
                                             Optional ByRef pOutOrType As ItemTypeEnum = CType(-3, ItemTypeEnum),
                                             Optional ByRef pOutObj As Item = Nothing,
                                             Optional ByRef pOutOrObj As Item = Nothing,
                                             Optional ByVal pAddToARAndCollection As Boolean = False,
                                             Optional ByRef pOutId As String = "",
                                             Optional ByRef pOutSyncToken As String = "",
                                             Optional ByRef pOutReason As String = "") As List(Of Item)

        ' Returns every item kept, or an empty list when nothing matches. Without pSQL, the filter
        ' is chosen in the order Id, name, SKU. With pSQL, pFirstOrDefault decides between the
        ' first row and the whole list. Out parameters are reset before the query, so early exits
        ' leave them empty apart from pOutReason.
        Dim i As Integer = 0

        Dim qboItem As Item

        Dim QBOid As String

        Dim QBOItemList As List(Of Item) = New List(Of Item)()

        QBOid = pId       '' //might not be able to scroll the query results using primary key.

        Dim SQL As String

        Dim MaxResults As String

        SQL = pSQL

        Dim msfx As String = Nothing

        ' The service is created before On Error is set, so a failure here reaches the caller
        ' rather than ErrorHandler.
        Dim querySvc As QueryService(Of Item) = New QueryService(Of Item)(theContext)

        Dim oneObj As Object = Nothing

        Dim entityList As Object = Nothing

        MaxResults = QBOGetLimit

        On Error GoTo ErrorHandler

        pOutReason = ""
        pOutItemNdx = 0
        pOutOrType = CType(-3, ItemTypeEnum)
        pOutCnt = 0
        pOutObj = Nothing
        pOutOrObj = Nothing
        pOutId = ""
        pOutSyncToken = ""

        ' sDoCol is False only when both collection flags are False, a name or Id is given, and
        ' pCol is Nothing. With neither a name nor an Id, it is True and the shared collections
        ' are reset. VB treats the default Nothing Id as equal to "".
        Dim sDoCol As Boolean = Not (pDoCol = False AndAlso pDoAddColBol = False AndAlso (pName <> "" OrElse pId <> "") AndAlso pCol Is Nothing)

        If pClearBaseCols = True OrElse
                (pName = "" AndAlso pId = "") Then
            If sDoCol Then
                ' A fresh Collection replaces ItemCollection; the previous object is not cleared
                ' here.
                ItemCollection = New Collection()

                CollectionClear(ItemCollection)
                CollectionClear(ItemInventoryAssemblyCollection)
                CollectionClear(ItemInventoryCollection)
                CollectionClear(ItemNonInventoryCollection)
                CollectionClear(ItemServiceCollection)
                CollectionClear(ItemOtherChargeCollection)
                CollectionClear(ItemGroupCollection)
                CollectionClear(ItemDiscountCollection)
                CollectionClear(ItemPaymentCollection)
                CollectionClear(ItemSalesTaxCollection)
                CollectionClear(ItemSalesTaxGroupCollection)
            End If
        End If

        If SQL = "" Then
            ' base the SQL here.
            MaxResults = QBOGetLimit
            ' pFirstOrDefault is forced True whenever the SQL is built here. Only the full fetch
            ' and the colon-name case switch to the list path, so a SKU query returns its first
            ' match only.
            pFirstOrDefault = True
            If String.IsNullOrEmpty(pName) AndAlso String.IsNullOrEmpty(pId) AndAlso String.IsNullOrEmpty(pSKU) Then   ' get them all '' 3 m's not found, only found stopwatch
                SQL = "SELECT * FROM Item "
                MaxResults = QBOGetLimit
                pFirstOrDefault = False

                ' In a web app, the full list comes from RestHelper and returns at once, before
                ' the MaxResults clause, CheckItemXBounds and the Id or SyncToken outputs are set.
                If ThisIsAWebApp Then
                    QBOItemList = RestHelper.getItemList(GetMyRestProfile())

                    Return QBOItemList
                End If

            Else
                ' An Id takes priority over a name or SKU. Escaping keeps a quote in a value from
                ' ending the literal.
                If String.IsNullOrEmpty(pId) = False Then       ' get by id
                    SQL = "SELECT * FROM Item WHERE Id = '" & EscapeQueryValue(pId) & "'  "
                    MaxResults = "1"
                    pFirstOrDefault = True
                ElseIf pName <> "" AndAlso pName.Contains(":") Then
                    sAR = pName.Split(":")
                    SQL = "SELECT * FROM Item WHERE Name = '" & EscapeQueryValue(sAR(sAR.Length - 1)) & "'  "
                    MaxResults = QBOGetLimit
                    pFirstOrDefault = False
                ElseIf pName <> "" Then       ' get name
                    SQL = "SELECT * FROM Item WHERE Name = '" & EscapeQueryValue(pName) & "' "
                    MaxResults = "1"
                    pFirstOrDefault = True
                ElseIf pSKU <> "" Then
                    SQL = "SELECT * FROM Item WHERE SKU = '" & EscapeQueryValue(pSKU) & "' "
                    MaxResults = "1"
                Else
                    SQL = "SELECT * FROM Item  MaxResults "
                    MaxResults = QBOGetLimit
                    pFirstOrDefault = False
                End If
            End If
        End If

        ' The limit is appended to every query, including a caller's pSQL, which gets QBOGetLimit.
        ' Example: Id "42" becomes SELECT * FROM Item WHERE Id = '42'   MaxResults 1.
        If MaxResults <> "" Then
            SQL = SQL & " MaxResults " & MaxResults & " "
        End If


        Dim sJustAdded As Boolean = False

        Dim sScanStart As Integer = 200
        Dim sScanAmount As Integer = 100

        ' call base CheckItemBounds to make sure that the DX is set correctly.

        Dim sLookForId As Integer = -33

        Dim foundIt As Object = False

        Dim otherThanADX As Boolean = False

        ' Runs before any result is added to the shared arrays through AddItemToARandCollection.
        CheckItemXBounds(sJustAdded, sScanStart, sScanAmount, sLookForId, foundIt, otherThanADX, "")
        qboItem = Nothing

        If pFirstOrDefault Then
            ' On a hit, the single-item path fills the list and both object outputs, and, when
            ' asked, adds the item at ItemXndx and to ItemCollection. A failed add answered with
            ' Cancel (RetB) returns without Id or SyncToken. A miss sets pOutReason and returns an
            ' empty list. pOutOrType is set only on the list path.
            qboItem = querySvc.ExecuteIdsQuery(SQL).FirstOrDefault()
            If qboItem Is Nothing = False Then
                QBOItemList.Add(qboItem)
                pOutObj = qboItem
                pOutOrObj = qboItem
                If pAddToARAndCollection Then
                    If AddItemToARandCollection(qboItem.Name, qboItem, qboItem.Type, Nothing, ItemXndx, True, ItemCollection, pOutReason) = False Then
                        If RetB = MsgBoxResult.Cancel Then GoTo DoneButError
                    End If
                End If
            Else
                pOutReason = "Item not found " & pName
                GoTo DoneButError
            End If
        Else
            ' Each non-Nothing item is kept unless a colon full name was requested and its
            ' FullyQualifiedName differs. pOutObj and pOutOrType end up describing the last item
            ' kept.
            entityList = querySvc.ExecuteIdsQuery(SQL)
            If entityList Is Nothing Then
                pOutReason = "Not found " & pName & " with SQL=" & SQL
                GoTo DoneButError
            End If
            Dim aaName As String = UCase(pName)

            For Each qboItem In entityList
                If qboItem Is Nothing = False Then
                    If pName <> "" Then
                        If pName.Contains(":") Then
                            If aaName <> qboItem.FullyQualifiedName.ToUpper Then
                                GoTo NextEntity
                            End If
                        End If
                    End If


                    QBOItemList.Add(qboItem)
                    pOutObj = qboItem
                    pOutOrObj = qboItem
                    pOutOrType = qboItem.Type
                    If pAddToARAndCollection Then
                        If AddItemToARandCollection(qboItem.Name, qboItem, qboItem.Type, Nothing, ItemXndx, True, ItemCollection, pOutReason) = False Then
                            If RetB = MsgBoxResult.Cancel Then GoTo DoneButError
                        End If
                    End If
NextEntity:
                End If
            Next
        End If
        ' Id and SyncToken come from the single item or the last item kept; with none kept, both
        ' stay empty and a note is appended to the reason.
        pOutOrObj = pOutObj
        If pOutObj Is Nothing = False Then
            pOutId = pOutObj.Id
            pOutSyncToken = pOutObj.SyncToken
        Else
            pOutReason = pOutReason & " Out Obj is nothing "
        End If
DoneButError:
        Return QBOItemList

ErrorHandler:
        ' Under MyTesting, L chooses retry, return the list, or skip ahead. Otherwise the function
        ' reaches End Function without a Return, so the caller gets Nothing instead of a list.
        Ern = Err.Number
        Erd = Err.Description


        pOutReason = "AB API Item Query Sub Exit " & Ern & " " & Erd
        If MyTesting Then
            L = 0
            Stop
            If L = 0 Then Resume
            If L = 1 Then Return QBOItemList
            If L = 2 Then Resume Next
        End If
    End Function

    Public Shared Function QBAPIItemQuerySubOld(ByVal pName As String, Optional ByVal pId As String = Nothing, Optional ByVal pSQL As String = "",
                                            Optional ByVal pFirstOrDefault As Boolean = False,
                                            Optional ByVal pType As ItemTypeEnum = Nothing,
                                            Optional ByRef pCol As Collection = Nothing, Optional ByVal pDoAddColBol As Boolean = True,
                                            Optional ByVal pDoCol As Boolean = True,
                                            Optional ByVal pClearBaseCols As Boolean = False, Optional ByVal pMatchCriteria As ENMatchCriterion = ENMatchCriterion.LikeCriteria,
                                            Optional ByVal pNameStartsWith As String = "",
                                            Optional ByVal pNameEndsWith As String = "", Optional pSubnameMatch As Boolean = False,
                                            Optional ByVal pForceClearColBase As Boolean = False, Optional ByVal pOrTypeAR() As ItemTypeEnum = Nothing,
                                            Optional ByRef pOutCnt As Integer = 0,
                                            Optional ByRef pOutItemNdx As Integer = -33,
                                            Optional ByRef pOutOrType As ItemTypeEnum = CType(-3, ItemTypeEnum),
                                            Optional ByRef pOutObj As Item = Nothing,
                                            Optional ByRef pOutOrObj As Item = Nothing,
                                            Optional ByVal pAddToARAndCollection As Boolean = False,
                                            Optional ByRef pOutReason As String = "") As List(Of Item)

        ' Follows the same query flow as QBAPIItemQuerySub, but without a SKU filter and without
        ' Id or SyncToken outputs.
        Dim i As Integer = 0

        Dim qboItem As Item

        Dim QBOid As String

        Dim QBOItemList As List(Of Item) = New List(Of Item)()

        QBOid = pId       '' //might not be able to scroll the query results using primary key.

        Dim SQL As String

        Dim MaxResults As String

        SQL = pSQL

        Dim msfx As String = Nothing

        ' As in QBAPIItemQuerySub, a failure here occurs before On Error and goes to the caller.
        Dim querySvc As QueryService(Of Item) = New QueryService(Of Item)(theContext)

        Dim oneObj As Object = Nothing

        Dim entityList As Object = Nothing

        MaxResults = QBOGetLimit

        On Error GoTo ErrorHandler

        pOutReason = ""
        pOutItemNdx = 0
        pOutOrType = CType(-3, ItemTypeEnum)
        pOutCnt = 0
        pOutObj = Nothing
        pOutOrObj = Nothing

        ' As in the main query, a call with neither a name nor an Id resets the shared item
        ' collections.
        Dim sDoCol As Boolean = Not (pDoCol = False AndAlso pDoAddColBol = False AndAlso (pName <> "" OrElse pId <> "") AndAlso pCol Is Nothing)

        If pClearBaseCols = True OrElse
                (pName = "" AndAlso pId = "") Then
            If sDoCol Then
                ItemCollection = New Collection()

                CollectionClear(ItemCollection)
                CollectionClear(ItemInventoryAssemblyCollection)
                CollectionClear(ItemInventoryCollection)
                CollectionClear(ItemNonInventoryCollection)
                CollectionClear(ItemServiceCollection)
                CollectionClear(ItemOtherChargeCollection)
                CollectionClear(ItemGroupCollection)
                CollectionClear(ItemDiscountCollection)
                CollectionClear(ItemPaymentCollection)
                CollectionClear(ItemSalesTaxCollection)
                CollectionClear(ItemSalesTaxGroupCollection)
            End If
        End If

        If SQL = "" Then
            ' base the SQL here.
            MaxResults = QBOGetLimit
            pFirstOrDefault = True
            ' With no name and no Id, everything is fetched (through RestHelper in a web app). An
            ' Id fetches one row, a colon full name fetches by its last segment for the filter
            ' below, and a plain name fetches one row.
            If String.IsNullOrEmpty(pName) AndAlso String.IsNullOrEmpty(pId) Then   ' get them all '' 3 m's not found, only found stopwatch
                SQL = "SELECT * FROM Item "
                MaxResults = QBOGetLimit
                pFirstOrDefault = False

                If ThisIsAWebApp Then
                    QBOItemList = RestHelper.getItemList(GetMyRestProfile())

                    Return QBOItemList
                End If

            Else
                If String.IsNullOrEmpty(pId) = False Then       ' get by id
                    SQL = "SELECT * FROM Item WHERE Id = '" & EscapeQueryValue(pId) & "'  "
                    MaxResults = "1"
                    pFirstOrDefault = True
                ElseIf pName.Contains(":") Then
                    sAR = pName.Split(":")
                    SQL = "SELECT * FROM Item WHERE Name = '" & EscapeQueryValue(sAR(sAR.Length - 1)) & "'  "
                    MaxResults = QBOGetLimit
                    pFirstOrDefault = False
                ElseIf pName <> "" Then       ' get name
                    SQL = "SELECT * FROM Item WHERE Name = '" & EscapeQueryValue(pName) & "' "
                    MaxResults = "1"
                    pFirstOrDefault = True
                Else
                    SQL = "SELECT * FROM Item  MaxResults "
                    MaxResults = QBOGetLimit
                    pFirstOrDefault = False
                End If
            End If
        End If

        ' A caller's pSQL also gets MaxResults QBOGetLimit appended here.
        If MaxResults <> "" Then
            SQL = SQL & " MaxResults " & MaxResults & " "
        End If


        Dim sJustAdded As Boolean = False

        Dim sScanStart As Integer = 200
        Dim sScanAmount As Integer = 100

        ' call base CheckItemBounds to make sure that the DX is set correctly.

        Dim sLookForId As Integer = -33

        Dim foundIt As Object = False

        Dim otherThanADX As Boolean = False

        CheckItemXBounds(sJustAdded, sScanStart, sScanAmount, sLookForId, foundIt, otherThanADX, "")
        qboItem = Nothing

        ' A single-item miss returns the empty list with pOutReason left empty, unlike the main
        ' query.
        If pFirstOrDefault Then
            qboItem = querySvc.ExecuteIdsQuery(SQL).FirstOrDefault()
            If qboItem Is Nothing = False Then
                QBOItemList.Add(qboItem)
                pOutObj = qboItem
                pOutOrObj = qboItem
                If pAddToARAndCollection Then
                    If AddItemToARandCollection(qboItem.Name, qboItem, qboItem.Type, Nothing, ItemXndx, True, ItemCollection, pOutReason) = False Then
                        If RetB = MsgBoxResult.Cancel Then GoTo DoneButError
                    End If
                End If
            End If
        Else
            entityList = querySvc.ExecuteIdsQuery(SQL)
            Dim aaName As String = UCase(pName)

            ' Keeps each non-Nothing item, filtering colon full names on FullyQualifiedName
            ' without regard to case; the last item kept ends up in pOutObj and pOutOrType.
            For Each qboItem In entityList
                If qboItem Is Nothing = False Then
                    If pName <> "" Then
                        If pName.Contains(":") Then
                            If aaName <> qboItem.FullyQualifiedName.ToUpper Then
                                GoTo NextEntity
                            End If
                        End If
                    End If
                    QBOItemList.Add(qboItem)
                    pOutObj = qboItem
                    pOutOrObj = qboItem
                    pOutOrType = qboItem.Type
                    If pAddToARAndCollection Then
                        If AddItemToARandCollection(qboItem.Name, qboItem, qboItem.Type, Nothing, ItemXndx, True, ItemCollection, pOutReason) = False Then
                            If RetB = MsgBoxResult.Cancel Then GoTo DoneButError
                        End If
                    End If
NextEntity:
                End If
            Next
        End If
        ' The Cancel jump skips this step, so pOutOrObj may still hold its earlier value there.
        pOutOrObj = pOutObj
DoneButError:
        Return QBOItemList

ErrorHandler:
        ' Outside MyTesting, this handler also ends without a Return, so the function yields
        ' Nothing.
        Ern = Err.Number
        Erd = Err.Description

        pOutReason = "AB API Item Query Sub Exit " & Ern & " " & Erd
        If MyTesting Then
            L = 0
            Stop
            If L = 0 Then Resume
            If L = 1 Then Return QBOItemList
            If L = 2 Then Resume Next
        End If
    End Function

#End Region

End Class
