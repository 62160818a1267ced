' Fetches QuickBooks Online Item records through QBAPIItemQuerySub, using one filter: a single Id,
' a list of Ids, an exact fully qualified name, a name LIKE pattern, or a last-updated range. Each
' returned item is then checked against an optional type list, a creation-date range and an
' optional name match, and accepted items are copied into per-type shared collections, the
' caller's collection and the output arrays. Class-level fields such as ItemObj, ORItemRet, the
' typed Ret fields, ListID, EditSequence, ItemFN, Msg and WhereAt are overwritten for each item,
' so they hold the last item processed when the call ends. Runtime errors go to ERH, which records
' the message in pOutReason and resumes at DoneX.
Imports QBOAPIV3VS2010.QBAPIV3Cl

Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.LinqExtender
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.Utility
Imports DevDefined.OAuth
Imports Intuit.Ipp.Exception


Partial Public Class QBCommonCL


  ''' <summary>
  ''' Only one search mode is applied, in this priority: pListID, then pListIDAR, then pName with a
  ''' negative pMatchCriteria, then the starts-with and ends-with patterns, then the modified-date
  ''' range. Most ByRef parameters are outputs and are reset at entry. The result is ActX, which
  ''' starts False and becomes True once an item passes every filter.
  ''' </summary>
  Public Function ItemQuerySub(Optional ByRef pName As String = "",
        Optional ByVal pActive As ENActiveStatus = ENActiveStatus.asAll,
        Optional ByVal pFromModDate As String = "", Optional ByVal pToModDate As String = "",
        Optional ByVal pFromCreatedDate As String = "", Optional ByVal pToCreatedDate As String = "",
        Optional ByVal pNameTypeStr As String = "",
        Optional ByVal pListIDAR() As String = Nothing,
        Optional ByVal pListID As String = "",
        Optional ByVal pReportErr As Boolean = False, Optional ByVal pUseIteration As Boolean = True,
        Optional ByVal pIterationMax As Short = 100, Optional ByVal pMaxCntStr As String = "",
        Optional ByRef pOutObj As Item = Nothing, Optional ByRef pOutOrObj As Item = Nothing,
        Optional ByRef pOutOrType As ItemTypeEnum = -3, Optional ByVal pWriteXML As Boolean = False,
        Optional ByVal pFromModTime As String = "", Optional ByVal pToModTime As String = "",
        Optional ByRef pCol As Collection = Nothing, Optional ByVal pDoAddColBol As Boolean = True,
        Optional ByVal pNameStartsWith As String = "", Optional ByVal pNameEndsWith As String = "",
        Optional ByVal pMatchCriteria As ENMatchCriterion = -4, Optional ByVal pDoCol As Boolean = True,
        Optional ByVal pOrType As ItemTypeEnum = -5, Optional ByRef pOutListID As String = "",
        Optional ByRef pOutEditSequence As String = "",
        Optional ByRef pOutItemFNAR() As String = Nothing, Optional ByRef pOutItemNameAR() As String = Nothing,
        Optional ByRef pOutItemOrTypeAR() As ItemTypeEnum = Nothing, Optional ByRef pOutItemNdx As Integer = -33,
        Optional ByRef pCollectionItemRet As Collection = Nothing,
        Optional ByVal pOrTypeAR() As ItemTypeEnum = Nothing, Optional ByVal pSubnameMatch As Boolean = False,
        Optional ByRef pOutCnt As Integer = 0,
        Optional ByVal pClearBaseCols As Boolean = False, Optional ByVal pForceClearColBase As Boolean = False,
        Optional ByRef pOutFullName As String = "", Optional ByVal pGetThisItemXNdx As Boolean = True,
        Optional ByVal pUseDefaults As Boolean = False, Optional ByVal pAddToARandCollection As Boolean = False,
        Optional ByRef pOutReason As String = "") As Boolean

    Dim Cntr As Integer

    Dim ItemOtherchargeRet As Intuit.Ipp.Data.Item
    ' Holds one batch returned by QBAPIItemQuerySub; in iterator mode it is replaced on each pass
    ' of the While loop.
    Dim ItemsRetListIE As List(Of Intuit.Ipp.Data.Item)


    Dim Datin As String
    Dim ActX As Boolean
    Dim IncBase As Boolean
    Dim ItemMod As Intuit.Ipp.Data.Item
    Dim icnt As Integer
    Dim xType As String = ""
    ' Counts accepted items across all batches and becomes pOutCnt after the loop.
    Dim myCntr As Integer = 0
    Dim DateFilterGiven As Boolean
    Dim NotEmpty As Boolean
    Dim ItemDescStr As String
    Dim ColonPos As Integer
    Dim ActNm As String
    Dim DoingTxInfo As Boolean
    Dim DotTax As Boolean
    Dim IteratorActive As Boolean
    Dim IteratorCntRemain As Integer
    Dim IteratorXMLStr As String

    Dim IteratorDoFirst As Boolean
    Dim IteratorSerNum As Short
    Dim IteratorID As String
    Dim DoFurtherFilter As Boolean
    Dim FurtherFilterDateTimeStr As String
    Dim FurtherFilterSQL As String = ""
    ' Starts as WHERE and switches to AND after the first date clause, so a from-date and a
    ' to-date chain into one valid condition.
    Dim FurtherFilterJoin As String = " WHERE "
    ' Remembers the per-type collection that the current item was last added to, so the name-match
    ' check can take that entry back out.
    Dim TestOutCollection As Collection = Nothing
    Dim NewRetBln As Boolean
    Dim msgstr As String
    Dim MaxCntStr As String
    Dim ItemCreateTime As Date


    msgstr = ""
    Dim ItemFound As Boolean
    Dim RetStr As String
    Dim tdx As Integer


    Dim iLoop As Integer = 0

    ' Every runtime error from here on goes to ERH, including CDate failures on date or time
    ' strings that cannot be parsed.
    On Error GoTo ERH
    ' Outputs are cleared first so that a call finding nothing does not hand back values from an
    ' earlier call.
    pOutReason = ""
    pOutOrType = -91
    pOutListID = ""
    pOutEditSequence = ""
    WhereAt = "IQS, entry "
    ' The result of this first open is discarded; the open that is checked and can end the call
    ' comes after the output collections are prepared.
    Call QBOpen("", True, False, "", False, True, "XML", "")

    IteratorDoFirst = False
    pOutCnt = 0
    ' Iterator mode is used only for an unrestricted listing: iteration requested, not in QBOE
    ' mode, and neither a name nor an Id given.
    If pUseIteration Then
      If DoingQBOE = False Then
        If pName = "" Then
          If pListID = "" Then
            IteratorDoFirst = True
          End If
        End If
      End If
    End If

    DoFurtherFilter = False

    Call fnDebug("Item Query Sub entered " & pName & " FmModDt=" & pFromModDate _
     & " FmModTm=" & pFromModTime & " FmCrDt=" & pFromCreatedDate _
    & " ToCrDt=" & pToCreatedDate, 5, False, True, True, False, False)

    ' Decides whether accepted items are added to the shared per-type collections and to pCol.
    ' Because pDoCol and pDoAddColBol default to True, default calls always add. Only
    ' pDoCol=False, pDoAddColBol=False, a name or Id given and no pCol turns it off.
    If pDoCol = True Or pDoAddColBol = True Or (pName = "" And pListID = "") _
    Or pCol Is Nothing = False Then
      NewRetBln = True
    Else
      NewRetBln = False
    End If


    ' The output arrays restart with one slot at index 0 and are grown as accepted items arrive.
    pOutItemNdx = 0
    ReDim pOutItemOrTypeAR(0)
    ReDim pOutItemFNAR(0)
    ReDim pOutItemNameAR(0)
    Call CollectionClear(pCollectionItemRet)

    If pToModDate <> "" Or pFromModDate <> "" Or pToCreatedDate <> "" _
    Or pFromCreatedDate <> "" Then
      DateFilterGiven = True
    Else
      DateFilterGiven = False
    End If

    ' And binds tighter than Or, so this reads pClearBaseCols Or (no name And no Id). Either way,
    ' the shared item collections are cleared only when items will be re-added.
    If pClearBaseCols = True Or pName = "" And pListID = "" Then
      If NewRetBln = True Then
        aQB.ClearAllItemCollections()
      End If
    End If

    ' pCol is created here so that the Add near the end of the item loop always has a target.
    If pCol Is Nothing Then
      pCol = New Collection
    End If
    ' If the open fails, the reason is prefixed and the call exits through DoneX with ActX still
    ' False.
    If QBOpen("", True, False, "", False, True, "XML", pOutReason) = False Then
      pOutReason = "QuickBooks Open Failed " & pOutReason
      GoTo DoneX
    End If

    ' ItemQuery is a class-level Item that carries the Id or FullyQualifiedName criterion. In
    ' those single-item modes FurtherFilterSQL stays empty.
    ItemQuery = New Item
    WhereAt = "IQS, Check parms "

    If pListID <> "" Then
      ItemQuery.Id = pListID
      GoTo SkipQCntr
    End If

    ' Builds an Id IN list, escaping each single quote as \' and dropping the leading comma with
    ' Mid. For example, {"12","O'1"} becomes ",'12','O\'1'" and then SELECT * FROM Item WHERE Id
    ' IN ('12','O\'1'). ItemQuery.Id ends up holding the last Id.
    If Not pListIDAR Is Nothing Then
      DoFurtherFilter = True
      For tdx = 0 To UBound(pListIDAR)
        ItemQuery.Id = pListIDAR(tdx)
        FurtherFilterSQL = FurtherFilterSQL & ",'" & Replace(pListIDAR(tdx), "'", "\'") & "'"
      Next tdx
      FurtherFilterSQL = "SELECT * FROM Item WHERE Id IN (" & Mid(FurtherFilterSQL, 2) & ") "
      GoTo SkipQCntr
    End If

    If pName <> "" Then
      ' With the default negative pMatchCriteria, a name is an exact fully qualified name lookup.
      ' A zero or positive value sends the name down the pattern branches below.
      If pMatchCriteria < 0 Then
        ItemQuery.FullyQualifiedName = pName
        GoTo SkipQCntr
      End If
    End If

    If pNameStartsWith = "" Then
      ' Takes the date branch only when there is no starts or ends pattern and not a name with a
      ' non-negative match criterion. A name with a non-negative criterion and no patterns matches
      ' neither branch and leaves FurtherFilterSQL empty.
      If pNameEndsWith = "" _
      And (pMatchCriteria >= 0 And pName <> "") = False Then
        If pFromModDate <> "" Or pToModDate <> "" Then
          FurtherFilterSQL = "SELECT * FROM Item "
          If pFromModTime <> "" Then
            ' Joins the date part of pFromModDate with the time part of pFromModTime as yyyy-MM-dd
            ' HH:mm:ss. A time of 9:05:07 PM gives 21:05:07, and the space is later replaced by T
            ' to form yyyy-MM-ddTHH:mm:ss. A time needs its matching date, because CDate of an
            ' empty string raises and goes to ERH.
            FurtherFilterDateTimeStr = Year(CDate(pFromModDate)) _
             & "-" & Format(Month(CDate(pFromModDate)), "00") & "-" _
             & Format(DateAndTime.Day(CDate(pFromModDate)), "00") _
             & " " & Format(Hour(CDate(pFromModTime)), "00") & ":" _
             & Format(Minute(CDate(pFromModTime)), "00") & ":" _
             & Format(Second(CDate(pFromModTime)), "00")
          Else
            If pFromModDate <> "" Then
              ' Without a time, the bound is the bare date in yyyy-MM-dd form.
              FurtherFilterDateTimeStr = Format(CDate(pFromModDate), "yyyy-MM-dd")
            End If
          End If
          If pFromModDate <> "" Then
            FurtherFilterSQL = FurtherFilterSQL & FurtherFilterJoin & "MetaData.LastUpdatedTime >= '" & Replace(FurtherFilterDateTimeStr, " ", "T") & "' "
            FurtherFilterJoin = " AND "
          End If
          If pToModTime <> "" Then
            ' Builds the upper bound the same way from pToModDate and pToModTime.
            ' FurtherFilterDateTimeStr is reused, so it is overwritten here after the lower bound
            ' has already been appended.
            FurtherFilterDateTimeStr = Year(CDate(pToModDate)) _
             & "-" & Format(Month(CDate(pToModDate)), "00") & "-" _
             & Format(DateAndTime.Day(CDate(pToModDate)), "00") _
             & " " & Format(Hour(CDate(pToModTime)), "00") & ":" _
             & Format(Minute(CDate(pToModTime)), "00") & ":" _
             & Format(Second(CDate(pToModTime)), "00")
          Else
            If pToModDate <> "" Then
              FurtherFilterDateTimeStr = Format(CDate(pToModDate), "yyyy-MM-dd")
            End If
          End If
          If pToModDate <> "" Then
            FurtherFilterSQL = FurtherFilterSQL & FurtherFilterJoin & "MetaData.LastUpdatedTime <= '" & Replace(FurtherFilterDateTimeStr, " ", "T") & "' "
          End If
        Else
          If DoingQBOE = True Then
          End If

        End If

      ElseIf pNameEndsWith <> "" Then
        ' Ends-with only: the leading % matches any prefix, and quotes are escaped as \'.
        FurtherFilterSQL = "SELECT * FROM Item WHERE Name LIKE '%" & Replace(pNameEndsWith, "'", "\'") & "' "
      End If

    Else
      ' Starts-with, optionally combined with ends-with. For example, "Bolt" and "" give LIKE
      ' 'Bolt%', while "Bolt" and "M8" give LIKE 'Bolt%M8'.
      FurtherFilterSQL = "SELECT * FROM Item WHERE Name LIKE '" & Replace(pNameStartsWith, "'", "\'") & "%" & Replace(pNameEndsWith, "'", "\'") & "' "
    End If


' The single-Id, Id-list and exact-name branches jump here, skipping the pattern and date logic.
SkipQCntr:


    If IteratorDoFirst Then
    End If

    WhereAt = "IQS, IT Stuff "

    IteratorID = ""
    ' Seeding the count with 1 makes the While loop run at least once, because While on an Integer
    ' loops while it is nonzero.
    IteratorCntRemain = 1
    ItemsRetListIE = Nothing

    While IteratorCntRemain
      ' The name, Id and built SQL all go to QBAPIItemQuerySub, which returns the matching items
      ' or Nothing. pAddToARandCollection is passed through unchanged.
      ItemsRetListIE = QBAPIItemQuerySub(pName, pListID, FurtherFilterSQL, False, 0,
        Nothing, True, True, False, -4, "", "", False, "", False, Nothing,
        0, -33, -3, Nothing, Nothing, pAddToARandCollection, "", "", pOutReason)
      ' In iterator mode, the iterator Id and remaining count are read from Response after each
      ' batch. In QBOE mode iteration is switched off, so the loop ends after this batch.
      If IteratorDoFirst = True Then
        If DoingQBOE = False Then
          IteratorID = Response.iteratorID
          IteratorCntRemain = Response.iteratorRemainingCount
        Else
          IteratorDoFirst = False
        End If
      End If

      ' A Nothing result ends the query through DoneXErr; ActX keeps whatever earlier batches set.
      If ItemsRetListIE Is Nothing = True Then
        pOutReason = "IE/ ItemsRetList is nothing "
        GoTo DoneXErr
      End If
      WhereAt = "IQS, 2137 "

      For icnt = 0 To ItemsRetListIE.Count - 1
        ' These shared fields and outputs point at the current item, so after the loop they hold
        ' the last item seen, whether or not it was accepted.
        pOutOrType = ItemsRetListIE(icnt).Type
        ItemObj = ItemsRetListIE(icnt)
        pOutObj = ItemObj
        pOutOrObj = ItemObj
        ORItemRet = ItemObj
        Msg = ""

        RetStr = ""
        ' Type filter: negative entries are ignored, a match jumps to SkipCmp, and no match skips
        ' the item. {-1, Inventory} accepts only Inventory items, while an array with only
        ' negative entries rejects everything. With no array, all types pass.
        If pOrTypeAR Is Nothing = False Then
          For Cntr = 0 To UBound(pOrTypeAR)
            If pOrTypeAR(Cntr) < 0 Then
              Continue For
            End If
            If pOutOrType = pOrTypeAR(Cntr) Then
              GoTo SkipCmp
            End If
          Next Cntr
          GoTo SkipNoFind
        End If
SkipCmp:


        WhereAt = "IQS, Good Type "
        ' The Service collection is created on demand because the SubTotal case also adds to it.
        ' Inventory is created on demand too, but the Assembly, NonInventory, Group, OtherCharge,
        ' SalesTax, Discount and Payment collections are expected to exist already.
        If ItemServiceCollection Is Nothing = True Then
          ItemServiceCollection = New Collection
        End If


        pOutOrObj = ORItemRet
        xType = ""

        ' Each case copies the item into its typed shared field, sets RetStr (usually the full
        ' name) and xType (the short Name), adds text to Msg and, when NewRetBln, adds the item to
        ' its per-type collection.
        Select Case pOutOrObj.Type
          Case ItemTypeEnum.Service
            WhereAt = "IQS, Good Type Service "


            ItemServiceRet = ORItemRet
            If ItemServiceRet Is Nothing = True Then
              Call fnDebug("Item Query Sub - Service item returning nothing for item=" _
               & pName, 5, False, True, True, False, False)
            End If
            ItemObj = ORItemRet

            ' When FullyQualifiedName is absent, Name stands in for both RetStr and ItemFN.
            If ItemServiceRet.FullyQualifiedName Is Nothing = False Then
              RetStr = ItemServiceRet.FullyQualifiedName
              ItemFN = RetStr
            Else
              RetStr = ItemServiceRet.Name
              ItemFN = RetStr
            End If

            xType = ItemServiceRet.Name
            Datin = ""
            If Not ItemServiceRet.Description Is Nothing Then
              Call QBGetVal(ItemServiceRet.Description, Datin, False, False, False)
            End If
            Msg = Msg & vbCrLf _
              & "ItemServiceRet: FullyQualifiedName = " & ItemServiceRet.FullyQualifiedName
            If Not ItemServiceRet.SalesTaxCodeRef Is Nothing Then
              If Not ItemServiceRet.SalesTaxCodeRef Is Nothing Then

                Msg = Msg & ", SalesTaxCodeRef = " & ItemServiceRet.SalesTaxCodeRef.name
              End If
            End If

            ' Creation-date bounds are inclusive. A date-only pToCreatedDate parses to midnight,
            ' so an item created at 10:00 on that day is later than the bound and is skipped. This
            ' filter exists only in the Service, Inventory, Assembly, NonInventory, Group and
            ' OtherCharge cases.
            Call QBGetVal(ItemServiceRet.MetaData.CreateTime, ItemCreateTime, False, False, False)

            If Len(pFromCreatedDate) > 0 Then
              If ItemCreateTime < CDate(pFromCreatedDate) Then
                GoTo SkipNoFind
              End If
            End If

            If Len(pToCreatedDate) > 0 Then
              If ItemCreateTime > CDate(pToCreatedDate) Then
                GoTo SkipNoFind
              End If
            End If
            ' TestOutCollection is set only when an item is actually added, which is what the
            ' later name-match removal relies on.
            If NewRetBln = True Then
              Call ItemServiceCollection.Add(ORItemRet)
              TestOutCollection = ItemServiceCollection
            End If


          Case (ItemTypeEnum.Inventory)

            WhereAt = "IQS, Good Type Inv "
            ItemInventoryRet = ORItemRet
            ItemObj = ORItemRet

            RetStr = ItemInventoryRet.FullyQualifiedName
            ItemFN = RetStr
            xType = ItemInventoryRet.Name
            If ItemInventoryRet.QtyOnHandSpecified Then
              Datin = ItemInventoryRet.QtyOnHand.ToString
            End If

            ItemDescStr = ItemInventoryRet.Description

            Msg = Msg & vbCrLf _
              & "ItemInventoryRet: FullyQualifiedName = " & ItemInventoryRet.FullyQualifiedName
            If ItemInventoryRet.QtyOnHandSpecified = True Then
              Msg = Msg & ", QuantityOnHand = " & ItemInventoryRet.QtyOnHand.ToString
            End If

            ActNm = ""
            ' ActNm takes the first segment of a colon-separated full name. For example,
            ' "Parts:Bolt" gives ColonPos 6 and ActNm "Parts".
            ColonPos = InStr(RetStr, ":")
            If ColonPos > 0 Then
              ActNm = Left(RetStr, ColonPos - 1)
            End If

            Call QBGetVal(ItemInventoryRet.MetaData.CreateTime, ItemCreateTime, False, False, False)

            If Len(pFromCreatedDate) > 0 Then
              If ItemCreateTime < CDate(pFromCreatedDate) Then
                GoTo SkipNoFind
              End If
            End If

            If Len(pToCreatedDate) > 0 Then
              If ItemCreateTime > CDate(pToCreatedDate) Then
                GoTo SkipNoFind
              End If
            End If

            If NewRetBln = True Then
              If ItemInventoryCollection Is Nothing = True Then
                ItemInventoryCollection = New Collection
              End If
              ItemInventoryCollection.Add(ORItemRet)
              TestOutCollection = ItemInventoryCollection
            End If

          Case (ItemTypeEnum.Assembly)
            WhereAt = "IQS, Good Type Ass "


            ItemInventoryAssemblyRet = ORItemRet
            ItemObj = ORItemRet

            ' Unlike Service, this case sets ItemFN only when a full name exists; otherwise ItemFN
            ' keeps its previous value. NonInventory behaves the same way, and OtherCharge never
            ' sets it.
            If ItemInventoryAssemblyRet.FullyQualifiedName Is Nothing = False Then
              RetStr = ItemInventoryAssemblyRet.FullyQualifiedName
              ItemFN = RetStr
            Else
              RetStr = ItemInventoryAssemblyRet.Name
            End If

            xType = ItemInventoryAssemblyRet.Name
            If ItemInventoryAssemblyRet.QtyOnHandSpecified = False Then
              Datin = ItemInventoryAssemblyRet.QtyOnHand.ToString
            End If

            ItemDescStr = ItemInventoryAssemblyRet.Description

            Msg = Msg & vbCrLf _
            & "ItemInventoryAssemblyRet: FullyQualifiedName = " & ItemInventoryAssemblyRet.FullyQualifiedName
            If ItemInventoryAssemblyRet.QtyOnHandSpecified = False Then
              Msg = Msg & ", QuantityOnHand = " & ItemInventoryAssemblyRet.QtyOnHand.ToString
            End If

            ActNm = ""
            ColonPos = InStr(RetStr, ":")
            If ColonPos > 0 Then
              ActNm = Left(RetStr, ColonPos - 1)
            End If


            Call QBGetVal(ItemInventoryAssemblyRet.MetaData.CreateTime, ItemCreateTime, False, False, False)

            If Len(pFromCreatedDate) > 0 Then
              If ItemCreateTime < CDate(pFromCreatedDate) Then
                GoTo SkipNoFind
              End If
            End If

            If Len(pToCreatedDate) > 0 Then
              If ItemCreateTime > CDate(pToCreatedDate) Then
                GoTo SkipNoFind
              End If
            End If

            If NewRetBln = True Then
              ItemInventoryAssemblyCollection.Add(ORItemRet)
              TestOutCollection = ItemInventoryAssemblyCollection
            End If

          Case (ItemTypeEnum.NonInventory)
            WhereAt = "IQS, Good Type Non I "

            ItemNonInventoryRet = ORItemRet
            ItemObj = ORItemRet

            If ItemNonInventoryRet.FullyQualifiedName Is Nothing = False Then
              RetStr = ItemNonInventoryRet.FullyQualifiedName
              ItemFN = RetStr
            Else
              RetStr = ItemNonInventoryRet.Name
            End If
            xType = ItemNonInventoryRet.Name
            Msg = Msg & vbCrLf _
            & "ItemNonInventoryRet: FullyQualifiedName = " _
            & ItemNonInventoryRet.FullyQualifiedName
            Call QBGetVal(ItemNonInventoryRet.MetaData.CreateTime, ItemCreateTime, False, False, False)

            If Len(pFromCreatedDate) > 0 Then
              If ItemCreateTime < CDate(pFromCreatedDate) Then
                GoTo SkipNoFind
              End If
            End If

            If Len(pToCreatedDate) > 0 Then
              If ItemCreateTime > CDate(pToCreatedDate) Then
                GoTo SkipNoFind
              End If
            End If
            If NewRetBln = True Then
              ItemNonInventoryCollection.Add(ORItemRet)
              TestOutCollection = ItemNonInventoryCollection
            End If


          Case (ItemTypeEnum.Group)
            WhereAt = "IQS, Good Type Grp "


            ItemGroupRet = ORItemRet
            ItemObj = ORItemRet
            RetStr = ItemGroupRet.FullyQualifiedName
            ItemFN = RetStr
            xType = ItemGroupRet.Name
            Msg = Msg & vbCrLf _
            & "ItemGroupRet: Name = " & RetStr
            Call QBGetVal(ItemGroupRet.MetaData.CreateTime, ItemCreateTime, False, False, False)

            If Len(pFromCreatedDate) > 0 Then
              If ItemCreateTime < CDate(pFromCreatedDate) Then
                GoTo SkipNoFind
              End If
            End If

            If Len(pToCreatedDate) > 0 Then
              If ItemCreateTime > CDate(pToCreatedDate) Then
                GoTo SkipNoFind
              End If
            End If

            If NewRetBln = True Then
              ItemGroupCollection.Add(ORItemRet)
              TestOutCollection = ItemGroupCollection
            End If


          Case (ItemTypeEnum.OtherCharge)
            WhereAt = "IQS, Good Type Other "

            ItemOtherchargeRet = ORItemRet
            ItemObj = ORItemRet
            If ItemOtherchargeRet.FullyQualifiedName Is Nothing = False Then
              RetStr = ItemOtherchargeRet.FullyQualifiedName
            Else
              RetStr = ItemOtherchargeRet.Name
            End If
            xType = ItemOtherchargeRet.Name
            Datin = ""

            Call QBGetVal(ItemOtherchargeRet.Description, Datin, False, False, False)

            Msg = Msg & vbCrLf _
              & "ItemotherchargeRet: FullyQualifiedName = " & ItemOtherchargeRet.FullyQualifiedName
            If ItemOtherchargeRet.SalesTaxCodeRef Is Nothing = False Then
              Msg = Msg & ", SalesTaxCodeRef = " & ItemOtherchargeRet.SalesTaxCodeRef.name
            End If

            Call QBGetVal(ItemOtherchargeRet.MetaData.CreateTime, ItemCreateTime, False, False, False)

            If Len(pFromCreatedDate) > 0 Then
              If ItemCreateTime < CDate(pFromCreatedDate) Then
                GoTo SkipNoFind
              End If
            End If

            If Len(pToCreatedDate) > 0 Then
              If ItemCreateTime > CDate(pToCreatedDate) Then
                GoTo SkipNoFind
              End If
            End If

            If NewRetBln = True Then
              ItemOtherChargeCollection.Add(ORItemRet)
              TestOutCollection = ItemOtherChargeCollection
            End If

          Case (ItemTypeEnum.SubTotal)
            WhereAt = "IQS, Good Type SubT "


            ' SubTotal items have no RetStr, so RetStr later falls back to the Name. They go into
            ' the Service collection.
            ItemSubTotalRet = ORItemRet
            ItemObj = ORItemRet
            xType = ItemSubTotalRet.Name
            ItemFN = xType

            If NewRetBln = True Then
              ItemServiceCollection.Add(ORItemRet)
              TestOutCollection = ItemServiceCollection
            End If


          ' Tax items skip the creation-date filter. Only active ones are appended to TaxNamesAR
          ' and TaxNameTypeAR at TaxNamesNdx.
          Case (ItemTypeEnum.Tax)
            WhereAt = "IQS, Good Type Tax"

            ItemSalesTaxRet = ORItemRet
            ItemObj = ORItemRet
            If NewRetBln = True Then
              ItemSalesTaxCollection.Add(ORItemRet)
              TestOutCollection = ItemSalesTaxCollection
            End If


            ' TaxNamesAR grows by 10 slots only when the index has passed its upper bound, while
            ' TaxNameTypeAR is resized on every Tax item. With index 5 and an upper bound of 4,
            ' both end with an upper bound of 15.
            If TaxNamesNdx > UBound(TaxNamesAR) Then

              ReDim Preserve TaxNamesAR(TaxNamesNdx + 10)
            End If
            ReDim Preserve TaxNameTypeAR(TaxNamesNdx + 10)
            xType = ItemSalesTaxRet.Name
            If ItemSalesTaxRet.Active = True Then
              TaxNamesAR(TaxNamesNdx) = ItemSalesTaxRet.Name
              TaxNameTypeAR(TaxNamesNdx) = ItemTypeEnum.Tax
              TaxNamesNdx = TaxNamesNdx + 1

            End If

            ItemFN = xType

          ' TaxGroup and FixedAsset items set no typed field and leave xType empty, so they skip
          ' the name-match check and are accepted with ItemObj from the start of the loop.
          Case (ItemTypeEnum.TaxGroup)
            WhereAt = "IQS, Good Type Tax G "


          Case (ItemTypeEnum.Discount)

            WhereAt = "IQS, Good Type Disc"
            ItemDiscountRet = ORItemRet
            ItemObj = ORItemRet
            xType = ItemDiscountRet.Name
            If NewRetBln = True Then
              ItemDiscountCollection.Add(ORItemRet)
              TestOutCollection = ItemDiscountCollection
            End If

            ItemFN = xType

          Case (ItemTypeEnum.Payment)

            WhereAt = "IQS, Good Type Pay "


            ItemPaymentRet = ORItemRet
            ItemObj = ORItemRet

            xType = ItemPaymentRet.Name

            If NewRetBln = True Then
              ItemPaymentCollection.Add(ORItemRet)
              TestOutCollection = ItemPaymentCollection
            End If


          Case (ItemTypeEnum.FixedAsset)
            WhereAt = "IQS, Good Type Fixed "


          Case Else
            WhereAt = "IQS, Good Type Else"
            Cntr = ORItemRet.Type

        End Select

        ' Compares the short Name with pName, ignoring case. On a mismatch, the last entry of the
        ' collection this item went into is removed and the item is skipped. The pOutCnt set here
        ' is replaced by myCntr when the loop finishes normally.
        If pSubnameMatch = True Then

          If xType <> "" Then
            If UCase(pName) <> UCase(xType) Then

              If TestOutCollection Is Nothing = False Then
                TestOutCollection.Remove(TestOutCollection.Count)
              End If

              pOutCnt = ItemsRetListIE.Count
              GoTo SkipNoFind
            End If
          End If
        End If

        ActX = True

        myCntr = myCntr + 1

        pOutObj = ItemObj
        If ItemObj Is Nothing = True Then
          Call fnDebug("Item Query Sub has nothing for the item obj type=" _
           & ItemObj.Type & " item=" & RetStr, 5, False, True, True, False, False)
        Else
          ' SyncToken and Id are published as EditSequence and ListID, so the last accepted item's
          ' values are what callers see.
          EditSequence = ItemObj.SyncToken
          ListID = ItemObj.Id
          pOutListID = ListID
          pOutEditSequence = EditSequence
          Call pCollectionItemRet.Add(ItemObj)


          ' Grows all three output arrays by the batch size once the index passes the upper bound.
          ' For example, index 1, upper bound 0 and a batch of 50 give a new upper bound of 51.
          If pOutItemNdx > UBound(pOutItemFNAR) Then

            ReDim Preserve pOutItemOrTypeAR(pOutItemNdx + ItemsRetListIE.Count)
            ReDim Preserve pOutItemNameAR(pOutItemNdx + ItemsRetListIE.Count)
            ReDim Preserve pOutItemFNAR(pOutItemNdx + ItemsRetListIE.Count)
          End If


          pOutItemOrTypeAR(pOutItemNdx) = ORItemRet.Type
          If RetStr = "" Then
            RetStr = xType
          End If
          WhereAt = "IQS, b4 Add to "
          If pAddToARandCollection = False Then
            WhereAt = "IQS, Add to Failed " & RetStr
            ThisItemNdx = -12388
            ' AddItemToAR is called only when pAddToARandCollection is False. If it fails and RetB
            ' equals Cancel, the whole query stops at DoneX.
            If AddItemToAR(RetStr, ItemObj, Nothing, ItemObj.Type, False, -99999, Nothing, pOutReason) = False Then
              If RetB = MsgBoxResult.Cancel Then
                GoTo DoneX
              End If
            End If
          End If
          WhereAt = "IQS, 2411 " & RetStr
          ' The next array index comes from the shared ItemXndx rather than being incremented
          ' here.
          pOutItemNdx = ItemXndx

        End If

        ' The caller's collection receives the item only in the same mode that called AddItemToAR.
        If NewRetBln = True And pAddToARandCollection = False Then
          If IsNothing(pCol) = False Then
            Call pCol.Add(ORItemRet)
          Else
            If ItemCollection Is Nothing = False Then
              Call ItemCollection.Add(ORItemRet)
            End If
          End If
        End If

' Rejected items rejoin the loop here, so filters never stop the batch early.
SkipNoFind:

        WhereAt = "IQS, Next Item " & icnt
      Next icnt

      If pWriteXML Then
        ' IteratorSerNum counts batches only when XML writing is requested.
        IteratorSerNum = IteratorSerNum + 1
      End If

      ' Outside iterator mode the loop always stops after one batch. In iterator mode it repeats
      ' until the remaining count from Response reaches zero.
      If IteratorDoFirst = False Then
        Exit While
      End If
    End While

    WhereAt = "IQS, After Loop " & RetStr
    ' pOutCnt reports accepted items, not the raw batch size.
    pOutCnt = myCntr

    On Error GoTo ERH
    Call fnDebug("Item Query Sub pre-Exit " & RetStr, 5, False, True, True, False, False)

DoneX:


    ' ItemFN is not reset in this function, so for item types that do not set it, pOutFullName can
    ' carry a name from earlier processing.
    pOutFullName = ItemFN

    Call fnDebug("Item Query Sub Item Exit " & ActX & " " & pOutReason _
      & ", Cnt=" & Format(myCntr, "#,###,##0") & " Item=" & RetStr, 5, False, True, True, False, False)
    Return ActX
' Reached only when a batch comes back as Nothing.
DoneXErr:


    Call fnDebug("Item Query Sub Item Err " & pOutReason, 5, False, True, True, False, False)

    If MyTesting Then
    End If


    ' For StatusCode 1 or 500 the error report below is skipped.
    If StatusCode = 1 Or StatusCode = 500 Then
      GoTo DoneX
    End If

    ' A report is built only for name lookups with pReportErr set, and it includes the status code
    ' and message.
    If Len(pName) > 0 Then
      If pReportErr Then
        Msg = "Item " & pName & " could not be retried from QuickBooks" _
         & vbCrLf & "Error = " & StatusCode & " " & StatusMessage
        Call fnDebug(Msg, 5, False, True, True, False, False)
        pOutReason = Msg
      End If
    Else

    End If

    Call fnDebug("Item Query Sub ItemErr Exit " & ActX & " " & pOutReason, 5, False, True, True, False, False)


    Return ActX
' Captures the error number, its hex form, the description and the WhereAt marker, which tells
' which stage of the query failed.
ERH:
    Ern = Err.Number
    Erd = Err.Description
    Msg = "Item Query Sub Err=" & Ern & " hex (" & Hex(Ern) & ") " _
     & Erd & " Where=" & WhereAt

    ' When MyTesting is set, execution breaks into the debugger and Resume re-runs the failing
    ' statement; the later Resume lines run only if execution is moved there by hand.
    If MyTesting Then
      L = 0
      Stop
      If L = 0 Then
        Resume
      End If
      Resume DoneX
      Resume
    End If

    ' iLoop counts passes through the handler and appears in the log as the retry count.
    iLoop = iLoop + 1

    Call fnDebug(Msg & " Retry Cnt=" & iLoop, 5, False, True, True, False, False)

    pOutReason = Msg
    If MyTesting Then
      Stop
      Resume DoneX
      Resume
    End If
    ' Outside testing the call returns False through DoneX, with pOutReason holding the error text
    ' and pOutFullName still set.
    ActX = False
    Resume DoneX
  End Function

End Class
