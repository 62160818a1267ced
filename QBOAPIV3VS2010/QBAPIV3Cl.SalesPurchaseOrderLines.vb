' Builds QuickBooks Online transaction lines from string inputs and appends them to a line list
' the caller supplies. QBAPIAddSalesLine makes sales item lines or description-only lines, and
' QBAPIAddPurchaseOrderLine makes purchase order item lines. Both resolve an item reference and
' parse quantity, unit price and amount, computing the amount from qty × price when none is given.
' They then attach tax code, service date and class references, and look up class names with a
' query against the service context. The sales version uses state held outside the functions
' (theContext, item and tax-code lookup arrays, ThisItemNdx, WhereAt) and an On Error handler,
' while the purchase order version builds a local context and uses Try/Catch.
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Reflection.MethodBase
Imports System.Runtime.InteropServices
Imports System.Web
Imports System.Web.HttpApplicationState
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.QueryFilter

Partial Public Class QBAPIV3Cl

    ''' <summary>
    ''' Appends one sales line to plineAR and returns True when it was added. Item identity comes
    ''' from pItemObj first, then pOutInItemId, then a lookup of pItemName; when no item, id, amount
    ''' or unit price is supplied, a description-only line is added instead. pOutInItemId and
    ''' pOutInTaxCodeId are ByRef and come back holding the ids that were resolved, so a caller can
    ''' reuse them for later lines. pRatePercentNotUsed and the mark-up parameters are not read.
    ''' </summary>
    Public Shared Function QBAPIAddSalesLine(ByRef pItemObj As Intuit.Ipp.Data.Item, _
                                       ByRef plineAR As List(Of Intuit.Ipp.Data.Line), _
                                       Optional ByVal pItemName As String = "", _
                                       Optional ByRef pOutInItemId As String = "", _
                                       Optional ByVal pDesc As String = Nothing, _
                                       Optional ByVal pUnitPrice As String = Nothing, _
                                       Optional ByVal pQty As String = Nothing, _
                                       Optional ByVal pAmt As String = Nothing, _
                                       Optional ByVal pRatePercentNotUsed As String = Nothing, _
                                       Optional ByVal pTaxCode As String = "", _
                                       Optional ByRef pOutInTaxCodeId As String = "", _
                                       Optional ByVal pTaxableStr As String = "", _
                                       Optional ByVal pServiceDate As String = Nothing, _
                                       Optional ByVal pClass As String = Nothing, _
                                       Optional ByVal pClassID As String = Nothing, _
                                       Optional ByVal pMarkUpPercentBase As String = Nothing, _
                                       Optional ByVal pMarkUpValue As String = Nothing, _
                                       Optional ByVal pMarkUpPC As String = Nothing, _
                                       Optional ByVal pMarkUpPriceLevel As String = Nothing, _
                                       Optional ByVal pClear As Boolean = False, _
                                       Optional ByRef pOutReason As String = "") As Boolean
        ' rVal becomes True only right where a line is added, so every earlier jump to alldone
        ' returns False.
        Dim rVal As Boolean = False
        Dim lineNum As Integer = 0
        Dim lineobj As Intuit.Ipp.Data.Line
        Dim PricePerUnit As Decimal
        Dim qty As Decimal
        Dim sld As Intuit.Ipp.Data.SalesItemLineDetail
        Dim SQL2 As String = ""
        Dim IfDetail As String = ""
        Dim lRealmId As String = ""
        Dim AuthToken As String = ""
        Dim TokenSecret As String = ""
        Dim oauth_consumer_key As String = ""
        Dim oauth_consumer_secret As String = ""
        Dim mGroupTotalValue As Decimal
        Dim adminService As Intuit.Ipp.DataService.DataService = Nothing
        Dim localContext As ServiceContext = Nothing
        ' Runtime errors jump to the hell handler, which may resume at the failing statement, at
        ' the next one, or at alldone.
        On Error GoTo hell
        pOutReason = ""

        CommonStubNew.fnDebug("AB API Add Sales Line Entered item=" & pItemName & " id=" & pOutInItemId & " Desc=" & pDesc & " TaxCode=" & pTaxCode & " Taxable=" & pTaxableStr, 5, False, True, True, False, False)

        ' In a web app the realm id comes from the REST profile, and QBAPIHouseKeeper builds the
        ' connection only when theContext is not yet set; if that fails the function exits with
        ' False and QBAPIHouseKeeper's reason. Outside a web app theContext is used as it already
        ' is.
        If (ThisIsAWebApp) Then
            lRealmId = GetMyRestProfile().RealmId
            'Check to see if we have the connection
            If theContext Is Nothing Then
                Dim lret2 As Boolean = False
                lret2 = QBAPIHouseKeeper(lRealmId, AuthToken, TokenSecret, oauth_consumer_key, oauth_consumer_secret, theContext, adminService, False, Nothing, pOutReason)

                If lret2 = False Then
                    GoTo alldone
                End If
            End If
        End If
        ' The list is ByRef, so a new list created here replaces the caller's variable; pClear =
        ' True therefore discards any lines added earlier.
        If pClear = True Or plineAR Is Nothing Then
            CommonStubNew.fnDebug("pLinear was nothing - creating now ", 5, False, True, True, False, False)
            plineAR = New List(Of Intuit.Ipp.Data.Line)
        End If

        qty = 0
        mGroupTotalValue = 0
        PricePerUnit = 0
        lineobj = New Intuit.Ipp.Data.Line
        sld = New Intuit.Ipp.Data.SalesItemLineDetail
        ' A supplied item object wins over any id or name; its Id is used with pItemName as the
        ' display name and no lookup is done.
        If Not pItemObj Is Nothing Then
            sld.ItemRef = New Intuit.Ipp.Data.ReferenceType With {.name = pItemName, .Value = pItemObj.Id}
            WhereAt = "Item Obj used "
        ElseIf (pOutInItemId = "" And ((pItemName = "") And (pDesc = "") And (pAmt = "") And pUnitPrice = "")) Then
            'just create line
            If pAmt <> "" And pUnitPrice <> "" Then
                Dim desclineDetail As New Intuit.Ipp.Data.DescriptionLineDetail
                lineobj.Description = pDesc

                lineobj.DetailType = Intuit.Ipp.Data.LineDetailTypeEnum.SalesItemLineDetail
                lineobj.AnyIntuitObject = desclineDetail
                ' The DetailType set two lines up is replaced here, so the line goes out as
                ' DescriptionOnly with a DescriptionLineDetail payload.
                lineobj.DetailType = Intuit.Ipp.Data.LineDetailTypeEnum.DescriptionOnly
                lineobj.DetailTypeSpecified = True
                plineAR.Add(lineobj)
                rVal = True
                ' pOutReason carries a note here even though the result is True.
                pOutReason = "QAASL, No data desc line created"
                GoTo alldone
            ElseIf (Trim(pItemName & pOutInItemId & pAmt & pUnitPrice) = "") Then
                ' When nothing at all is supplied, a description-only line is added. VB string
                ' comparison treats Nothing as "", so omitted optional arguments count as blank in
                ' these tests.
                Dim desclineDetail As New Intuit.Ipp.Data.DescriptionLineDetail
                lineobj.Description = pDesc
                lineobj.DetailType = Intuit.Ipp.Data.LineDetailTypeEnum.SalesItemLineDetail
                lineobj.AnyIntuitObject = desclineDetail
                lineobj.DetailType = Intuit.Ipp.Data.LineDetailTypeEnum.DescriptionOnly
                lineobj.DetailTypeSpecified = True
                plineAR.Add(lineobj)
                rVal = True
                GoTo alldone
            End If
        Else
            Dim itmQuery As QueryService(Of Intuit.Ipp.Data.Item)
            itmQuery = New QueryService(Of Intuit.Ipp.Data.Item)(theContext)
            ' Reached when a description is present but name, id, amount and price are blank or
            ' whitespace only; for example pDesc "Freight note" with everything else omitted gives
            ' a description-only line.
            If (Trim(pItemName & pOutInItemId & pAmt & pUnitPrice) = "") Then

                Dim desclineDetail As New Intuit.Ipp.Data.DescriptionLineDetail
                lineobj.Description = pDesc

                lineobj.DetailType = Intuit.Ipp.Data.LineDetailTypeEnum.SalesItemLineDetail
                lineobj.AnyIntuitObject = desclineDetail
                lineobj.DetailType = Intuit.Ipp.Data.LineDetailTypeEnum.DescriptionOnly
                lineobj.DetailTypeSpecified = True
                plineAR.Add(lineobj)
                rVal = True
                GoTo alldone
            Else
                ' If neither name nor id is given but an amount or price is, no ItemRef is set and
                ' the line carries only the amounts.
                If ((pItemName <> "") Or (pOutInItemId <> "")) Then
                    If (pOutInItemId = "") Then
                        ' The name is looked up in the cached ItemCollection rather than by query;
                        ' a negative index means not found and ends with False. The index stays in
                        ' ThisItemNdx for the quantity default below, and the item id is written
                        ' back through pOutInItemId.
                        ThisItemNdx = GetThisItemNdx(pItemName, -4, pOutInItemId, False, Nothing, Nothing, 0, True, ItemCollection, False, False, True, "", -9, "", "", "", 0, False, False, False, "", True, "", True)
                        If ThisItemNdx < 0 Then
                            pOutReason = "Item Not found " & pItemName
                            GoTo alldone
                        End If
                        lineNum = 3
                        pOutInItemId = ItemXIDAR(ThisItemNdx)
                        sld.ItemRef = New Intuit.Ipp.Data.ReferenceType() With {.Value = pOutInItemId}
                        QBSetVal(lineobj.Description, pDesc, False, False, False, True, False, "")
                    Else
                        ' With an explicit id no lookup is done; pItemName is only sent as the
                        ' reference name.
                        sld.ItemRef = New Intuit.Ipp.Data.ReferenceType With {.name = pItemName, .Value = pOutInItemId}
                        QBSetVal(lineobj.Description, pDesc, False, False, False, True, False, "")
                    End If
                End If
            End If
        End If 'If Not pItemObj Is Nothing Then Else

        WhereAt = "Doing Invoice line add item=" & pItemName & " Have item "
        ' Every path reaching here produces a SalesItemLineDetail line, since the description-only
        ' paths have already left.
        lineobj.DetailType = Intuit.Ipp.Data.LineDetailTypeEnum.SalesItemLineDetail
        lineobj.DetailTypeSpecified = True
        ' When ThisItemNdx points at an item whose ItemXTypeAR entry is 4, a blank quantity
        ' becomes "1", so the line explicitly carries Qty 1.
        If ThisItemNdx > -1 Then
            If ItemXTypeAR(ThisItemNdx) = 4 Then
                If pQty = "" Then
                    CommonStubNew.fnDebug("AB API Add Sales Line qty blank " & pItemName & "/" & pOutInItemId, 5, False, True, True, False, False)
                    pQty = "1"
                End If
            End If
        End If

        ' An unparseable quantity leaves QtySpecified off, and the failed TryParse leaves qty at
        ' 0.
        If Not String.IsNullOrEmpty(pQty) Then
            If (Decimal.TryParse(pQty, qty)) Then
                sld.Qty = qty
                sld.QtySpecified = True
            End If
        End If
        ' The unit price goes into the choice field AnyIntuitObject, with ItemElementName marking
        ' it as UnitPrice; an unparseable price leaves PricePerUnit at 0 and no price on the line.
        If Not String.IsNullOrEmpty(pUnitPrice) Then
            If (Decimal.TryParse(pUnitPrice, PricePerUnit)) Then
                sld.AnyIntuitObject = PricePerUnit
                sld.ItemElementName = Intuit.Ipp.Data.ItemChoiceType.UnitPrice
            End If
        End If
        ' A blank quantity counts as 1 only for the amount computation; the line's Qty stays
        ' unset.
        If pQty = "" Then qty = 1
        ' An explicit pAmt always wins over qty × price. With no amount, qty "3" and price "2.50"
        ' give 7.50, blank qty and price "4" give 4, and qty "abc" with price "4" gives 0 because
        ' the failed parse left qty at 0.
        If String.IsNullOrEmpty(pAmt) Then
            If (pQty = "") And (pUnitPrice = "") Then
                pOutReason = "No Amount, Price or Qty "
                ' This exits directly rather than through alldone, so the exit debug line is not
                ' written.
                Return False ' lets just dump out
            End If
            mGroupTotalValue = Decimal.Multiply(qty, PricePerUnit)
            lineobj.Amount = mGroupTotalValue
            lineobj.AmountSpecified = True
        ElseIf (Decimal.TryParse(pAmt, mGroupTotalValue)) Then
            lineobj.Amount = mGroupTotalValue
            lineobj.AmountSpecified = True
        Else
            lineNum = 2
            pOutReason = "Invalid Amt " & pAmt
            GoTo alldone
        End If
        WhereAt = "Invoice Do Taxes"
        ' A taxable flag beginning with Y, T or 1, in any case, supplies TaxCodeTaxDefault, but
        ' only when neither a tax code nor a tax code id was passed in.
        If pTaxableStr <> "" Then
            If pTaxCode = "" AndAlso pOutInTaxCodeId = "" AndAlso (pTaxableStr.ToUpper.StartsWith("Y") OrElse pTaxableStr.ToUpper.StartsWith("T") OrElse pTaxableStr.ToUpper.StartsWith("1")) Then pTaxCode = TaxCodeTaxDefault
        End If

        If (Not String.IsNullOrEmpty(pTaxCode)) Or ((pOutInTaxCodeId) <> "") Then
            ' Outside the US the reference carries a tax code id: a missing id is resolved from
            ' the code name through GetTaxCodeNdx and TaxCodeIDAR and written back through
            ' pOutInTaxCodeId, and an unknown code ends with False. For the US the code text
            ' itself is sent as the reference value.
            If QBCountry <> "US" Then
                If (pOutInTaxCodeId) = "" Then
                    ' When TaxCodeNdx is negative the tax code query runs first; the list it
                    ' returns is not examined here.
                    If TaxCodeNdx < 0 Then
                        Dim taxlist As List(Of Intuit.Ipp.Data.TaxCode) = QBAPITaxCodeQuerySub("", Nothing, pOutReason)
                        If (aIsNothingOrEmpty(taxlist, "")) Then
                            lineNum = lineNum
                        Else
                            lineNum = lineNum
                        End If
                    End If
                    ' lineNum is reused here to hold the index returned by GetTaxCodeNdx.
                    lineNum = GetTaxCodeNdx(pTaxCode, False, "", pOutReason)
                    If (lineNum > -1) Then
                        pOutInTaxCodeId = TaxCodeIDAR(lineNum)
                    Else
                        pOutReason = "Tax Code not found " & pTaxCode
                        GoTo alldone '   lets just dump out
                    End If
                End If
                ' Inside this non-US branch the QBCountry = "US" test does not hold, so the
                ' resolved id is what gets assigned.
                If (pOutInTaxCodeId) <> "" Then
                    If QBCountry = "US" Then
                        sld.TaxCodeRef = New Intuit.Ipp.Data.ReferenceType() With {.Value = pTaxCode}
                    Else
                        sld.TaxCodeRef = New Intuit.Ipp.Data.ReferenceType() With {.Value = pOutInTaxCodeId}
                    End If
                End If
            Else
                sld.TaxCodeRef = New Intuit.Ipp.Data.ReferenceType() With {.Value = pTaxCode}
            End If
        End If
        Dim tmpDate As DateTime
        ' The date is parsed by DateTime.TryParse under the current culture, and an unparseable
        ' date is dropped silently. After a success pOutReason keeps the step text even when the
        ' function returns True, so callers should judge by the return value.
        If Not String.IsNullOrEmpty(pServiceDate) Then
            If (DateTime.TryParse(pServiceDate, tmpDate)) Then
                pOutReason = "Invoice Do Service Date"
                sld.ServiceDate = tmpDate
                sld.ServiceDateSpecified = True
            End If
        End If

        'Do Class
        WhereAt = "Do Class"
        Dim lclass As String = Nothing
        ' A class id wins over a class name. A name is resolved by a query on Class that escapes
        ' single quotes as \' and returns at most one result; no match ends with False and no line
        ' is added.
        If (Not String.IsNullOrEmpty(pClass)) OrElse (Not String.IsNullOrEmpty(pClassID)) Then
            lclass = pClassID
            If String.IsNullOrEmpty(lclass) Then
                SQL2 = "SELECT * FROM Class WHERE Name = '" & Replace(pClass, "'", "\'") & "' MaxResults 1"
                Dim classQuery As QueryService(Of Intuit.Ipp.Data.Class) = New QueryService(Of Intuit.Ipp.Data.Class)(theContext)
                Dim lobj As Intuit.Ipp.Data.Class = classQuery.ExecuteIdsQuery(SQL2, QueryOperationType.query).FirstOrDefault()
                If lobj Is Nothing Then
                    pOutReason = "Class not found " & pClass
                    GoTo alldone
                Else
                    lclass = lobj.Id
                End If
            End If
            If Not String.IsNullOrEmpty(lclass) Then
                sld.ClassRef = New Intuit.Ipp.Data.ReferenceType
                sld.ClassRef.Value = lclass
            End If
        End If

        ' The detail object is attached only after all its fields are set, and this is the only
        ' place a SalesItemLineDetail line enters plineAR.
        lineobj.AnyIntuitObject = sld
        plineAR.Add(lineobj)
        rVal = True
' Every exit except the early Return False passes here and logs the outcome with the resolved item
' id and tax code.
alldone:
        CommonStubNew.fnDebug("AB API Add Sales Line Exit " & rVal & " " & pOutReason & " Item=" & pItemName & " id=" & pOutInItemId & " Desc=" & pDesc & " TaxCode=" & pTaxCode & " Taxable=" & pTaxableStr, 5, False, True, True, False, False)
        Return rVal

hell:
        ' Errors numbered qbErrNotInVer or 438 resume at the next statement, so the line is still
        ' built without the field that failed.
        Ern = Err.Number
        Erd = Err.Description
        Msg = "AB API Add Sales Line Err=" & Ern & " " & Erd

        If (Ern = qbErrNotInVer) Or (Ern = 438) Then
            If (MyTesting) Then Stop
            Resume Next
        End If
        ' Under MyTesting execution stops in the debugger, and L picks what follows: left at 0 the
        ' failing statement is retried, 1 returns False, and 2 skips it.
        If (MyTesting) Then
            L = 0
            Stop
            If (L = 0) Then Resume
            If (L = 1) Then Return False
            If (L = 2) Then Resume Next
        End If
        Msg = "Unable to complete Sales Line Add " & vbCrLf & Msg

        pOutReason = Msg
        pOutReason = Msg
        ' Otherwise the error is reported through DoErrorsNoReturnStd and stored in pOutReason,
        ' and control resumes at alldone so the exit log is written; rVal is whatever it held when
        ' the error occurred.
        DoErrorsNoReturnStd(Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)

        ' A Cancel value in RetB only sets the status text; control still resumes at alldone.
        If RetB = MsgBoxResult.Cancel Then
            formMainlblMsgText = "Operation aborted (ILA38)"
        End If
        Resume alldone
    End Function

    ''' <summary>
    ''' Appends one purchase order line to lineAR and returns True when it was added. Unlike the
    ''' sales version it always builds its own service context through QBAPIHouseKeeper, resolves
    ''' items by query rather than from the cached item list, and catches exceptions with Try/Catch.
    ''' lineAR must already exist, since a Nothing list makes Add throw and the call returns False.
    ''' pRatePercentNotUsed and the mark-up parameters are not read.
    ''' </summary>
    Public Shared Function QBAPIAddPurchaseOrderLine(ByRef pItemObj As Intuit.Ipp.Data.Item, _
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
                                                  Optional ByRef pOutReason As String = "") As Boolean
        Dim tmpDate As DateTime
        Dim rVal As Boolean = False

        Dim lineNum As Integer = 0
        Dim lAccessToken As String
        Dim theItem As Intuit.Ipp.Data.Item
        Dim PricePerUnit As Decimal
        Dim qty As Decimal
        Dim mGroupTotalValue As Decimal
        Dim lRealmId As String
        Dim theLine As Intuit.Ipp.Data.Line = Nothing
        Dim SQL2 As String = ""
        Dim SQL As String = ""
        Dim lAccessTokenSecret As String
        Dim oauth_consumer_key As String
        Dim oauth_consumer_secret As String
        Dim adminService As Intuit.Ipp.DataService.DataService = Nothing
        ' This local theContext hides any outer one of the same name, so every query below uses
        ' the context that QBAPIHouseKeeper builds for this call.
        Dim theContext As ServiceContext = Nothing
        Dim RetB As Boolean

        lRealmId = ""
        lAccessToken = ""
        lAccessTokenSecret = ""
        oauth_consumer_key = ""
        oauth_consumer_secret = ""
        theContext = Nothing
        adminService = Nothing
        ' If the connection set-up fails, the call ends with False before any line work, with the
        ' reason text prefixed.
        RetB = QBAPIHouseKeeper(lRealmId, lAccessToken, lAccessTokenSecret, oauth_consumer_key, oauth_consumer_secret, theContext, adminService, False, Nothing, pOutReason)
        If RetB = False Then
            pOutReason = "abapi House Keeper Failed " & pOutReason
            Return False
        End If
        theItem = pItemObj
        qty = 0
        mGroupTotalValue = 0
        PricePerUnit = 0
        ' pOutReason is overwritten as each step starts, so after a successful call it holds the
        ' last step's text rather than being empty.
        pOutReason = "Adding purchaseorder Line for item=" & pItemName
        Try
            theLine = New Intuit.Ipp.Data.Line
            Dim theLineDetail As Intuit.Ipp.Data.PurchaseOrderItemLineDetail
            theLineDetail = New Intuit.Ipp.Data.PurchaseOrderItemLineDetail
            ' Item resolution order is an explicit pItemId first, then pItemObj, then a query by
            ' pItemName; a given id replaces any reference set in this block.
            If (String.IsNullOrEmpty(pItemId)) And theItem Is Nothing Then
                ' This test holds for any name, including Nothing, which VB compares equal to "",
                ' so the name query always runs in this branch.
                If (pItemName IsNot Nothing) Or (pItemName = "") Then

                    Dim itmQuery As QueryService(Of Intuit.Ipp.Data.Item)
                    itmQuery = New QueryService(Of Intuit.Ipp.Data.Item)(theContext)
                    SQL = "Test"
                    SQL = "LongName9012345678901234567890123456789012345678901234567890"
                    SQL2 = "Select * From Item StartPosition 1 MaxResults 1"

                    ' Only this last SQL2 value is executed; quotes in the name are escaped as \'
                    ' and at most one item comes back.
                    SQL2 = "Select * From Item WHERE Name = '" & Replace(pItemName, "'", "\'") & "' MaxResults 1"
                    pOutReason = "Adding Invoice Line for item=" & pItemName & " SQL=" & SQL2
                    theItem = itmQuery.ExecuteIdsQuery(SQL2, QueryOperationType.query).FirstOrDefault()
                    If theItem Is Nothing Then
                        pOutReason = "Item Not found " & pItemName
                        Return False
                    End If
                    lineNum = 3
                    theLineDetail.ItemRef = New Intuit.Ipp.Data.ReferenceType() With {.name = theItem.Name, .Value = theItem.Id}
                End If
            ElseIf String.IsNullOrEmpty(pItemId) Then
                ' Reached when pItemObj is set and no id is given, so the object's own Name and Id
                ' are used.
                theLineDetail.ItemRef = New Intuit.Ipp.Data.ReferenceType() With {.name = theItem.Name, .Value = theItem.Id}
            End If
            If Not String.IsNullOrEmpty(pItemId) Then
                ' An explicit id replaces any reference set above and uses pItemName as its name.
                theLineDetail.ItemRef = New Intuit.Ipp.Data.ReferenceType With {.name = pItemName, .Value = pItemId}
            End If


            WhereAt = "Doing Invoice line add item=" & pItemName & " Have item "
            If Not String.IsNullOrEmpty(pDesc) Then
                theLine.Description = pDesc
            End If

            theLine.DetailType = Intuit.Ipp.Data.LineDetailTypeEnum.ItemBasedExpenseLineDetail
            theLine.DetailTypeSpecified = True
            If Not String.IsNullOrEmpty(pQty) Then
                If (Decimal.TryParse(pQty, qty)) Then
                    theLineDetail.Qty = qty
                    theLineDetail.QtySpecified = True
                End If
            End If
            If Not String.IsNullOrEmpty(pUnitPrice) Then
                If (Decimal.TryParse(pUnitPrice, PricePerUnit)) Then
                    theLineDetail.AnyIntuitObject = PricePerUnit
                    theLineDetail.ItemElementName = Intuit.Ipp.Data.ItemChoiceType.UnitPrice
                End If
            End If
            If pQty = "" Then qty = 1

            ' The amount follows the same rules as the sales line: an explicit pAmt wins,
            ' otherwise qty × price with a blank quantity counting as 1, and having no amount, qty
            ' or price returns False.
            If String.IsNullOrEmpty(pAmt) Then
                If (pQty = "") And (pUnitPrice = "") Then
                    pOutReason = "No Amount, Price or Qty "
                    Return False
                End If
                mGroupTotalValue = Decimal.Multiply(qty, PricePerUnit)
                theLine.Amount = mGroupTotalValue
                theLine.AmountSpecified = True
            ElseIf (Decimal.TryParse(pAmt, mGroupTotalValue)) Then
                theLine.Amount = mGroupTotalValue
                theLine.AmountSpecified = True
            Else
                lineNum = 2
                pOutReason = "Invalid Amt " & pAmt
                Return False
            End If
            pOutReason = "Invoice Do Taxes"
            ' The tax code is passed through as the reference value with no lookup and no
            ' taxable-flag default.
            If Not String.IsNullOrEmpty(pTaxCode) Then
                theLineDetail.TaxCodeRef = New Intuit.Ipp.Data.ReferenceType() With {.Value = pTaxCode}
            End If

            If Not String.IsNullOrEmpty(pServiceDate) Then
                If (DateTime.TryParse(pServiceDate, tmpDate)) Then
                    pOutReason = "Invoice Do Service Date"
                    theLineDetail.ServiceDate = tmpDate
                    theLineDetail.ServiceDateSpecified = True
                End If
            End If
            WhereAt = "Do Markup"

            'Do Class
            WhereAt = "Do Class"
            Dim lclass As String = Nothing
            If (Not String.IsNullOrEmpty(pClass)) OrElse (Not String.IsNullOrEmpty(pClassID)) Then
                lclass = pClassID
                If String.IsNullOrEmpty(lclass) Then
                    SQL2 = "SELECT * FROM Class WHERE Name = '" & Replace(pClass, "'", "\'") & "' MaxResults 1"
                    Dim classQuery As QueryService(Of Intuit.Ipp.Data.Class) = New QueryService(Of Intuit.Ipp.Data.Class)(theContext)
                    Dim lobj As Intuit.Ipp.Data.Class = Nothing
                    Try
                        ' With no match FirstOrDefault returns Nothing, so reading Id throws, and
                        ' the Catch turns that into a False return with the class name in
                        ' pOutReason.
                        lobj = classQuery.ExecuteIdsQuery(SQL2, QueryOperationType.query).FirstOrDefault()
                        lclass = lobj.Id
                    Catch ex As Exception
                        pOutReason = " class query failed " & pClass & " " & ex.Message
                        Return False
                    End Try
                End If
                If Not String.IsNullOrEmpty(lclass) Then
                    theLineDetail.ClassRef = New Intuit.Ipp.Data.ReferenceType
                    theLineDetail.ClassRef.Value = lclass
                End If

            End If

            theLine.AnyIntuitObject = theLineDetail
            lineAR.Add(theLine)
            rVal = True
        Catch ex As Exception
            SQL2 = ex.Message
            pOutReason = " Failed to create Tranaction " & SQL2
        End Try
        Return rVal
    End Function


End Class
