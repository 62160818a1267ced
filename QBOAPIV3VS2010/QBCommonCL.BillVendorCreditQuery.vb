Partial Public Class QBCommonCL

    'collection of lines 


    Public Function BillQuerySub(Optional ByVal pName As String = "", Optional ByVal pRefNo As String = "",
       Optional ByVal pTxnID As String = "",
       Optional ByVal pFromTxnDate As String = "", Optional ByVal pToTxnDate As String = "",
       Optional ByVal pMaxNum As String = "",
       Optional ByVal pFromModDate As String = "",
       Optional ByVal pFromModTime As String = "",
       Optional ByVal pToModDate As String = "",
       Optional ByVal pToModTime As String = "",
       Optional ByVal pJob As String = "",
       Optional ByVal pGetLines As Boolean = True,
       Optional ByVal pGetLinkedTxns As Boolean = True,
       Optional ByRef pCol As Collection = Nothing,
       Optional ByVal pDoCollection As Boolean = False,
       Optional ByVal pUseIteration As Boolean = True,
       Optional ByVal pIterationMax As Int16 = 200,
       Optional ByVal pPaidStatus As enPaidStatus = enPaidStatus.psAll,
       Optional ByVal pTxnIDAR() As String = Nothing,
       Optional ByRef pOutBillRet As Intuit.Ipp.Data.Bill = Nothing,
       Optional ByRef pOutBillRetList As List(Of Intuit.Ipp.Data.Bill) = Nothing,
       Optional ByRef pOutReason As String = ""
    ) As Boolean

        On Error GoTo Err_Renamed
        pOutReason = ""
        pOutBillRet = Nothing
        pOutBillRetList = Nothing

        '30 Oct '09 _______________________________
        Dim ChildOpen As Boolean, HoldGetLines As Boolean
        Dim ItemListPtr As Object, BillRet As Intuit.Ipp.Data.Bill

        fnDebug("Bill Query Sub Entered ", 5, False, True, True, False, False)

        'Added ________________________________
        ChildOpen = pGetLinkedTxns
        HoldGetLines = pGetLines

        CollectionClear(BillLineCollection)

        QBOpen("", True, False, "", False, True, "XML", "")

        pOutBillRetList = QBAPIV3Cl.QBAPIBillQuerySub(pName, pTxnID, pRefNo,
                     pFromTxnDate, pToTxnDate, pFromModDate, pFromModTime,
                     pToModDate, pToModTime, Nothing, Nothing, Nothing, Nothing, CType(pPaidStatus, QBAPIV3Cl.enPaidStatus),
                     "", "", Nothing, pTxnIDAR, "", pOutReason)

        If aIsNothingOrEmpty(pOutBillRetList, "") Then
            GoTo ExitItem
        Else
            pOutBillRet = pOutBillRetList.Item(0)
        End If
        If pDoCollection Then
            pCol = New Collection
            For Each BillRet In pOutBillRetList
                pCol.Add(BillRet, Nothing, Nothing, Nothing)
            Next
        End If

        BillQuerySub = True
ExitItem:
        fnDebug("Bill Query Sub exit " & BillQuerySub & " " & pOutReason & "  cnt=" & ItemListPtr, 5, False, True, True, False, False)
        Exit Function
Err_Renamed:
        Ern = Err.Number
        Erd = Err.Description

        Msg = "Bill Query Sub err=" & Ern & " " & Erd & " " & WhereAt
        If MyTesting Then
            Stop
            Resume
        End If


        pOutReason = Msg

        pOutReason = Msg

        DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Resume ExitItem
    End Function

    Public Function VendorCreditQuerySub(Optional ByVal pName As String = "", Optional ByVal pRefNo As String = "",
    Optional ByVal pTxnID As String = "",
    Optional ByVal pFromTxnDate As String = "", Optional ByVal pToTxnDate As String = "",
    Optional ByVal pMaxNum As String = "",
    Optional ByVal pFromModDate As String = "",
    Optional ByVal pFromModTime As String = "",
    Optional ByVal pToModDate As String = "",
    Optional ByVal pToModTime As String = "",
    Optional ByVal pJob As String = "",  'leave is default query
    Optional ByVal pGetLines As Boolean = True,
    Optional ByVal pGetLinkedTxns As Boolean = True,  'Dont use this 
    Optional ByRef pCol As Collection = Nothing,
    Optional ByVal pDoCollection As Boolean = False,
    Optional ByVal pUseIteration As Boolean = True,
    Optional ByVal pIterationMax As Int16 = 200,
    Optional ByVal pPaidStatus As enPaidStatus = enPaidStatus.psAll,
    Optional ByRef pOutReason As String = ""
        ) As Boolean

        On Error GoTo Err_Renamed
        pOutReason = ""

        Dim ChildOpen As Boolean, VendorCreditRet As Intuit.Ipp.Data.VendorCredit, dotherow As Boolean

        fnDebug("VendorCredit Query Sub Entered ", 5, False, True, True, False, False)

        ChildOpen = pGetLinkedTxns
        dotherow = pGetLines
        CollectionClear(VendorCreditLineCollection)

        QBOpen("", True, False, "", False, True, "XML", "")

        VendorCreditRetList = QBAPIV3Cl.QBAPIVendorCreditQuerySub(pName, pTxnID,
    pRefNo, pFromTxnDate, pToTxnDate, pFromModDate, pFromModTime,
    pToModDate, pToModTime, Nothing, Nothing, Nothing, Nothing, CType(pPaidStatus, QBAPIV3Cl.enPaidStatus),
                                 "", "", Nothing, pOutReason)


        If aIsNothingOrEmpty(VendorCreditRetList, "") Then
            GoTo ExitItem
        End If

        If pDoCollection Then
            pCol = New Collection
            For Each VendorCreditRet In VendorCreditRetList
                pCol.Add(VendorCreditRet, Nothing, Nothing, Nothing)
            Next
        End If
        VendorCreditQuerySub = Not aIsNothingOrEmpty(VendorCreditRetList, "")

ExitItem:
        Dim llCount As String = " None "
        If Not VendorCreditRetList Is Nothing Then
            llCount = VendorCreditRetList.Count
        End If
        fnDebug("VendorCredit Query Sub exit " & VendorCreditQuerySub & " " & pOutReason & "  cnt=" & llCount, 5, False, True, True, False, False)
        Exit Function
Err_Renamed:
        Ern = Err.Number
        Erd = Err.Description

        Msg = "VendorCredit Query Sub err=" & Ern & " " & Erd & " " & WhereAt
        If MyTesting Then
            Stop
            Resume
        End If


        pOutReason = Msg

        pOutReason = Msg

        DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Resume ExitItem
    End Function

    Public Function ItemReceiptQuerySub(ByRef pVend As String,  'could be name
    Optional ByRef pRefNo As String = "",
    Optional ByRef pFromTxnDate As String = "",
    Optional ByRef pToTxnDate As String = "",
    Optional ByRef pGetLines As Boolean = True, 'Item receipts dont have lines
    Optional ByRef pFromModDate As String = "",
    Optional ByRef pFromModTime As String = "",
    Optional ByRef pToModDate As String = "",
    Optional ByRef pToModTime As String = "",
    Optional ByRef pFromTxnNo As String = "",
    Optional ByRef pToTxnNo As String = "",
    Optional ByRef pMaxNum As String = "",
    Optional ByRef pPaidStatus As String = "",
    Optional ByRef pItemTypeStrAR() As String = Nothing,
    Optional ByRef pVendorAR As Object = Nothing,
    Optional ByRef pVendorListIDar() As String = Nothing,
    Optional ByRef pRefNoAR() As String = Nothing,  'can pass in an array of refnos
    Optional ByRef pClear As Boolean = True, 'clear the collection
    Optional ByRef pAddto As Boolean = True,
    Optional ByRef pColTrns As Collection = Nothing,
    Optional ByRef pColLines As Collection = Nothing,
    Optional ByRef pOutReason As String = ""
  ) As Boolean
        'quick books doesnt support this
        ItemReceiptQuerySub = False
        Exit Function

    End Function

    Public Function PurchaseOrderQuerySub(
     Optional ByRef pName As String = "",
     Optional ByRef pRefNo As String = "",
     Optional ByRef pFromTxnDate As String = "",
     Optional ByRef pToTxnDate As String = "",
     Optional ByRef pMaxNum As String = "",
     Optional ByRef pFromModDate As String = "",
     Optional ByRef pFromModTime As String = "",
     Optional ByRef pToModDate As String = "",
     Optional ByRef pToModTime As String = "",
     Optional ByRef pJob As String = "",
     Optional ByRef pGetLines As Boolean = True,
     Optional ByRef pGetLinkedTxns As Boolean = True,
     Optional ByRef pClosed As String = "",
     Optional ByRef pReceived As String = "",
     Optional ByRef pLineClosed As String = "",
     Optional ByRef pOwner As String = "0",
     Optional ByRef pOutReason As String = ""
 ) As Boolean

        Return False
    End Function

End Class
