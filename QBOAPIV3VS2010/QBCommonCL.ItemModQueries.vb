' Updates QuickBooks Online items and runs list queries for payments and sales-tax codes.
' ItemServiceModSub passes a Service item's fields, Id and sync token to aQB.QBAPIItemModSub.
' ItemNonInventoryModSub puts a new Item holding only Id and SyncToken in
' QBAPIV3Cl.ItemNonInventoryMod, passes it to doItemInventoryCommon and then sends the shared
' request set through qbDoRequest. ReceivePaymentQuerySub and SalesTaxCodeQuerySub call QBAPIV3Cl
' query wrappers and copy results into counts, collections and name arrays. Error handlers put Err
' into Ern, Erd and Msg, stop under MyTesting, and otherwise return Msg in pOutReason and show a
' dialog.
Imports System.Web
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Utility
Imports Intuit.Ipp.Security


Imports System.Data.SqlClient
Imports System.Web.Mail
Imports System.Xml
Imports DevDefined.OAuth.Framework


Partial Public Class QBCommonCL



    ''' <summary>
    ''' Has no body, so it returns False and changes no argument.
    ''' </summary>
    Public Function ItemInventoryAssemblyModSub(ByRef pListID As Object, ByRef pEditSequence As String, Optional ByRef pName As Object = "", Optional ByRef pParent As Object = "", Optional ByRef pDesc As Object = "", Optional ByRef pPrice As Object = "", Optional ByRef pAccnt As Object = "", Optional ByRef pAccntCOGS As Object = Nothing, Optional ByRef pAccntAsset As Object = "", Optional ByRef pTax As Object = "", Optional ByRef pOutReason As String = "") As Boolean


    End Function


    ''' <summary>
    ''' Sends a modification for pListID using sync token pEditSequence, and returns qbDoRequest's
    ''' result. doItemInventoryCommon receives only the item, so its description, price and cost
    ''' arguments are all empty strings.
    ''' </summary>
    Function ItemNonInventoryModSub(ByVal pListID As String, ByVal pEditSequence As String, Optional ByRef pOutReason As String = "") As Boolean
        Dim Ret As Integer
        Dim hr As Boolean
        Dim wSet As Boolean
        Dim ObjectType As String
        Dim Fld As String
        Dim qBTrace As Boolean
        Dim iCt As Integer

        Dim vFound As Boolean
        Dim V As String
        Dim Obj As String

        On Error GoTo ItemNonInventoryModSubErr:
        pOutReason = ""
        QBOpen("", True, False, "", False, True, "XML", "")


        ' The Item lives in shared QBAPIV3Cl.ItemNonInventoryMod, so each call replaces whatever
        ' an earlier call put there. QuickBooks Online uses the SyncToken to reject updates made
        ' against an outdated copy.
        QBAPIV3Cl.ItemNonInventoryMod = New Intuit.Ipp.Data.Item
        QBAPIV3Cl.ItemNonInventoryMod.Id = pListID
        QBAPIV3Cl.ItemNonInventoryMod.SyncToken = pEditSequence



        ' doItemInventoryCommon writes directly into the object that ItemNonInventoryMod refers
        ' to.
        doItemInventoryCommon(QBAPIV3Cl.ItemNonInventoryMod)


        ' The request is built from the shared RequestMsgSetI and ResponseMsgSetI, so what gets
        ' sent depends on their state at this point.
        Return qbDoRequest("ItemNonInvMOD", False, RequestMsgSetI, ResponseMsgSetI, False, True, Nothing, False, False, False, "", "", "", False, False, False, "")

ItemNonInventoryModSubErr:
        Ern = Err.Number : Erd = Err.Description : Msg = "Item Non Inventory Mod Sub Err=" & Ern & " " & Erd
        ' Under MyTesting, Stop halts in the debugger and Resume retries the failing statement.
        ' Otherwise the error ends the call with False.
        If MyTesting Then Stop : Resume
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Exit Function

    End Function

    ''' <summary>
    ''' Updates a Service item through aQB.QBAPIItemModSub, passing pListID and pOutInEditSequence
    ''' as the Id and sync token, and pOutItemRet in both of the first two slots.
    ''' </summary>
    Function ItemServiceModSub(ByVal pListID As String, ByVal pOutInEditSequence As String, Optional ByVal pName As String = "", Optional ByVal pDesc As String = "", Optional ByVal pPrice As String = "", Optional ByVal pAccnt As String = "", Optional ByVal pAccntId As String = "", Optional ByVal pAccntExpense As String = "", Optional ByVal pAccntExpenseId As String = "", Optional ByVal pAccntAsset As String = "", Optional ByVal pAccntAssetId As String = "", Optional ByVal pParent As String = "", Optional ByVal pDescPurchase As String = "", Optional pTax As String = "", Optional ByVal pCost As String = "", Optional ByVal pVendor As String = "", Optional ByRef pOutItemRet As Intuit.Ipp.Data.Item = Nothing, Optional ByVal pTaxCode As String = "", Optional ByVal pUOM As String = "", Optional ByVal pQty As String = "", Optional ByRef pOutReason As String = "") As Boolean

        Dim Ret As Integer
        Dim hr As Boolean
        Dim ObjectType As String
        Dim Fld As String
        Dim qBTrace As Boolean
        Dim iCt As Integer
        Dim vFound As Boolean
        Dim V As String
        Dim Obj As String
        Dim pOutEditSequence As String = ""
        Dim vTaxable As Boolean
        Dim OutTxnID As String

        ' vTaxable is False only for a US company where neither pTaxCode nor pTax equals TAX in
        ' any letter case. Any other QBCountry is always taxable here.
        If UCase(pTaxCode) <> "TAX" AndAlso UCase(pTax) <> "TAX" AndAlso QBAPIV3Cl.QBCountry = "US" Then vTaxable = False Else vTaxable = True


        On Error GoTo ItemServiceModSubErr:
        ItemServiceModSub = aQB.QBAPIItemModSub(pOutItemRet, pOutItemRet, Intuit.Ipp.Data.ItemTypeEnum.Service, pName, _
                      pAccnt, pAccntId, pAccntExpense, pAccntExpenseId, _
                      pDesc, pDescPurchase, pPrice, pCost, _
                      pTaxCode, Nothing, Nothing, Nothing, "", vTaxable, _
                      Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, pQty, Nothing, _
                      True, pListID, pOutInEditSequence, pAccntAsset, pAccntAssetId, "", pOutReason)
EndItemServiceModSub:
        ' The trace is written only on failure or when a reason came back, which keeps successful
        ' updates out of the log.
        If Not ItemServiceModSub OrElse pOutReason <> "" Then fnDebug("Item Service Mod Sub Exit " & ItemServiceModSub & " " & pOutReason, 5, False, True, True, False, False)
        Exit Function

ItemServiceModSubErr:
        Ern = Err.Number : Erd = Err.Description : Msg = "Item Service Mod Sub Err=" & Ern & " " & Erd
        ' Under MyTesting, L is set to 0 before Stop, so Resume retries by default; setting L to 1
        ' in the debugger returns False instead. Outside MyTesting, an L of 2 resumes at the next
        ' statement.
        If MyTesting Then
            L = 0 : Stop
            If L = 0 Then Resume
            If L = 1 Then Return False
        ElseIf L = 2 Then
            Resume Next
        End If
        ' Resuming at the end label clears the error and runs the exit trace, which fires because
        ' the result is still False.
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Resume EndItemServiceModSub

    End Function

    ''' <summary>
    ''' Returns False at once.
    ''' </summary>
    Function ItemServiceModSubOld(ByVal pListID As String, ByVal pEditSequence As String, Optional ByVal pName As String = "", Optional ByVal pActive As String = "", Optional ByRef pOutReason As String = "") As Boolean

        Dim Ret As Integer
        Dim hr As Boolean
        Dim wSet As Boolean
        Dim ObjectType As String
        Dim Fld As String
        Dim qBTrace As Boolean
        Dim iCt As Integer

        Exit Function
ItemServiceModSubErr:
        Ern = Err.Number : Erd = Err.Description : Msg = "Item Service Mod Sub Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Exit Function
    End Function



    ''' <summary>
    ''' Sets description, purchase description, unit price and purchase cost on pObj, and serves
    ''' both adds and modifications. The fields are written only when QBAPIV3Cl.ThisItemNdx is -1 or
    ''' greater, but True is returned in either case unless an error occurs.
    ''' </summary>
    Function doItemInventoryCommon(ByRef pObj As Intuit.Ipp.Data.Item, Optional pDesc As String = "", Optional pDescPurchase As String = "", Optional pPriceStr As String = "", Optional pCostStr As String = "", Optional ByRef pLevel As Short = 1, Optional ByRef pOutReason As String = "") As Boolean

        ' do both Add and Mod
        Dim Ret As Integer
        Dim hr As Boolean
        Dim iFld As Integer
        Dim iSubFld As Integer
        Dim iSubSubFld As Integer
        Dim iSubSubSubFld As Integer
        Dim i As Integer
        Dim wSet As Boolean
        Dim ObjectType As String
        Dim Fld As String = ""
        Dim SubFld As String
        Dim SubSubFld As String
        Dim SubSubSubFld As String
        Dim V As String = ""
        Dim qBTrace As Boolean

        ModName = "do Item Inventory Common "
        ' pObj.Type is read before On Error is active, so a Nothing pObj raises an exception
        ' straight to the caller.
        ObjectType = pObj.Type.ToString


        On Error GoTo doItemInventoryCommonErr:


        pOutReason = ""

        ' The cost string is rewritten with FormatPrice only when it is non-empty and FixVal gives
        ' a non-zero value; "0" and "" pass through unchanged.
        CostDbl = FixVal(pCostStr, False, True)
        If pCostStr <> "" AndAlso CostDbl <> 0 Then pCostStr = Format(CostDbl, FormatPrice)

        ' Each description fills the other when blank, so passing only pDesc "Widget" sets both
        ' Description and PurchaseDesc to Widget.
        If pDescPurchase = "" Then pDescPurchase = pDesc
        If pDesc = "" Then pDesc = pDescPurchase

        If QBAPIV3Cl.ThisItemNdx > -1 Then
            With pObj
                QBSetVal(.PurchaseDesc, pDescPurchase, False, False, False, True, False, "")
                QBSetVal(.Description, pDesc, False, False, False, True, False, "")
                QBSetVal(.UnitPrice, pPriceStr, False, False, False, True, False, "")
                ' The Specified flags are set True whatever the input strings were, so both
                ' numeric fields are included whenever the item is serialized.
                .UnitPriceSpecified = True
                QBSetVal(.PurchaseCost, pCostStr, False, False, False, True, False, "")
                .PurchaseCostSpecified = True
            End With

        End If

        doItemInventoryCommon = True
doItemInventoryCommonExit:
        Exit Function
doItemInventoryCommonErr:
        Ern = Err.Number : Erd = Err.Description : Msg = "Do Item Inventory Common  err " & Ern & " " & Erd
        ' Under MyTesting, Stop halts and Resume retries. Otherwise the result stays False and the
        ' dialog is shown before the exit.
        If MyTesting Then Stop : Resume
        pOutReason = Msg
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Resume doItemInventoryCommonExit

    End Function

    ''' <summary>
    ''' Has no body, so it returns False.
    ''' </summary>
    Public Function TxnDelSub(ByRef pTxnID As Object, ByRef pTransType As Object, Optional ByRef pOutReason As String = "") As Boolean

    End Function



    ''' <summary>
    ''' Returns True when QBAPIPaymentQuerySub yields a non-empty result, and pOutCnt then holds its
    ''' count.
    ''' </summary>
    Public Function ReceivePaymentQuerySub(Optional ByRef pName As String = "", _
                                         Optional ByRef pRefNum As String = "", _
                                         Optional ByRef pTxnID As String = "", _
                                         Optional ByRef pGetLines As String = "", _
                                         Optional ByRef pFromTxnDate As String = "", _
                                         Optional ByRef pToTxnDate As String = "", _
                                         Optional ByRef pMaxNum As String = "", _
                                         Optional ByRef pColTrns As Collection = Nothing, _
                                         Optional ByVal pColClear As Boolean = True, _
                                         Optional ByRef pColApplied As Collection = Nothing, _
                                         Optional ByRef pFromModDate As String = "", _
                                         Optional ByRef pFromModTime As String = "", _
                                         Optional ByRef pToModDate As String = "", _
                                         Optional ByRef pToModTime As String = "", _
                                        Optional ByRef pOutObjRet As Intuit.Ipp.Data.Payment = Nothing, _
                                         Optional ByRef pOutCnt As Integer = -3, _
                                         Optional ByRef pOutReason As String = "") As Boolean
        Dim Ret As Integer
        Dim hr As Boolean
        Dim ObjectType As String
        Dim Fld As String
        Dim qBTrace As Boolean
        Dim iCt As Integer
        Dim vFound As Boolean
        Dim V As String
        Dim Obj As String
        Dim AppliedAmount As Decimal

        ' pOutCnt is reset to 0 first, so a failed query reports zero rather than the -3 default.
        pOutCnt = 0
        Dim colRET = QBAPIV3Cl.QBAPIPaymentQuerySub( _
                      pName, _
                      pTxnID, _
                      "", _
                      Nothing, Nothing, _
                      pFromTxnDate, _
                      pToTxnDate, _
                      pFromModDate, _
                      pFromModTime, _
                      pToModDate, _
                      pToModTime, _
                      Nothing, Nothing, Nothing, Nothing, Nothing, _
                      QBAPIV3Cl.enPaidStatus.All, _
                      "", _
                      "", _
                      Nothing, _
                      pColTrns, _
                      pOutReason)
        ' aIsNothingOrEmpty decides success, so both a Nothing result and an empty one count as
        ' not found.
        ReceivePaymentQuerySub = Not aIsNothingOrEmpty(colRET, "")
        If ReceivePaymentQuerySub Then
            pOutCnt = colRET.Count
        End If
        ' CntStr stays "none" only when the result is Nothing; an empty result logs " Cnt=0". The
        ' debug line adds its own prefix, giving for example "cnt= Cnt=3".
        Dim CntStr = "none"
        If Not colRET Is Nothing Then
            CntStr = " Cnt=" & colRET.Count
        End If
        fnDebug("Receipt Payment Query Sub Exit " & ReceivePaymentQuerySub & " " & pOutReason & " cnt=" & CntStr, 5, False, True, True, False, False)
        Exit Function

ReceivePaymentQuerySubErr:
        Ern = Err.Number : Erd = Err.Description : Msg = "Receive Payment Query Sub err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Exit Function

    End Function



    ''' <summary>
    ''' Adds every TaxCode returned for pName and pListID to pCol and puts their names in pAR. pAR,
    ''' pTaxableAR and pActiveAR all end with an upper bound equal to the count, and the two Boolean
    ''' arrays are resized but not filled. For example, two codes give pAR(0 to 2) with names in 0
    ''' and 1.
    ''' </summary>
    Public Function SalesTaxCodeQuerySub(Optional ByRef pName As String = "", _
                               Optional ByRef pListID As String = "", _
                                        Optional ByRef pAR() As String = Nothing, _
                                        Optional ByRef pCol As Collection = Nothing, _
                                        Optional ByRef pTaxableAR() As Boolean = Nothing, _
                                         Optional ByRef pActiveAR() As Boolean = Nothing, _
                                         Optional ByRef pActive As Object = "", _
                                         Optional ByRef pActiveStr As Object = "", _
                               Optional ByRef pOutReason As String = "") As Boolean

        Dim Ret As Integer
        Dim hr As Boolean
        Dim i As Integer
        Dim iA As Short
        Dim wSet As Boolean
        Dim ObjectType As String
        Dim fld As String
        Dim qBTrace As Boolean
        Dim iCt As Integer
        Dim vFound As Boolean
        Dim V As String
        Dim Obj As String

        On Error GoTo SalesTaxCodeQuerySubErr:

        pOutReason = ""
        ' Nothing inputs are replaced so the ReDim Preserve and Add calls below have objects to
        ' work on. An existing pCol is appended to, not cleared.
        If pAR Is Nothing Then ReDim pAR(0)
        If pCol Is Nothing Then pCol = New Collection

        ' If QBOpen fails, the call ends with False and whatever reason QBOpen wrote into
        ' pOutReason.
        If Not QBOpen("", True, False, "", False, True, "XML", pOutReason) Then GoTo syncExit

        i = 0
        Dim colRET = QBAPIV3Cl.QBAPITaxCodeQuerySub(pName, pListID, pOutReason)
        ' A Nothing or empty result sets a Not Found reason naming both search values and skips to
        ' the exit trace, returning False.
        If aIsNothingOrEmpty(colRET, "") Then pOutReason = "Not Found " & pName & "/" & pListID : GoTo SalesTaxCodeQuerySuba
        ReDim pAR(colRET.count)
        Dim objRET As Intuit.Ipp.Data.TaxCode
        ' iA is a Short, so more than 32767 codes would raise an overflow error, which goes to the
        ' handler below.
        iA = 0
        For Each objRET In colRET
            pCol.Add(objRET)
            pAR(iA) = objRET.Name
            iA = iA + 1
        Next
        i = iA
        ' Preserve keeps the names already stored while trimming pAR to iA + 1 slots; the Boolean
        ' arrays are created at that size if they were Nothing.
        ReDim Preserve pAR(iA)
        ReDim Preserve pTaxableAR(iA)
        ReDim Preserve pActiveAR(iA)
        SalesTaxCodeQuerySub = True
SalesTaxCodeQuerySuba:

syncExit:
        ' The logged count is i, which equals iA after success and stays 0 on the not-found and
        ' QBOpen paths.
        fnDebug("Sales Tax Code Query Sub " & SalesTaxCodeQuerySub & pOutReason & " count=" & i, 5, False, True, True, False, False)
        Exit Function

SalesTaxCodeQuerySubErr:
        Ern = Err.Number : Erd = Err.Description : Msg = "Sales Tax Code Query Sub err=" & Ern & " " & Erd
        If MyTesting Then
            Stop
            ' Error 438 resumes after the failing statement, qbErrNotInVer ends the function with
            ' False, and any other error under MyTesting retries through Resume after Stop.
            If Ern = 438 Then Resume Next Else If Ern = qbErrNotInVer Then Exit Function
            Resume
        End If
        If Ern = 438 Then Resume Next Else If Ern = qbErrNotInVer Then Exit Function
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "INFO" & vbTab & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Exit Function

    End Function


    ''' <summary>
    ''' Declares only locals, so it returns False and fills no output.
    ''' </summary>
    Public Function ItemDiscountQuerySub(Optional ByRef pItem As Object = "", Optional ByRef pActive As Object = 1, _
                                Optional ByRef pFromModDate As Object = "", Optional ByRef pToModDate As Object = "", Optional ByRef pFromCreatedDate As Object = "", Optional ByRef pToCreatedDate As Object = "", Optional ByRef pItemType As Object = "", _
                                Optional ByRef pListIDAR As Object = "", Optional ByRef pListID As Object = "", Optional ByRef pReportErr As Object = False, Optional ByRef pCol As Collection = Nothing, Optional ByRef pAR As Object = Nothing, Optional ByRef pOutRetObj As Object = Nothing, Optional ByRef pOutReason As String = "") As Boolean

        Dim Ret As Integer
        Dim hr As Boolean
        Dim wSet As Boolean
        Dim ObjectType As String
        Dim Fld As String
        Dim qBTrace As Boolean


    End Function

    ''' <summary>
    ''' Declares only locals, so it returns False and fills no output.
    ''' </summary>
    Public Function ItemOtherChargeQuerySub(Optional ByRef pItem As String = "", Optional ByRef pActive As Object = 1, _
                           Optional ByRef pFromModDate As String = "", Optional ByRef pToModDate As String = "", Optional ByRef pFromCreatedDate As String = "", Optional ByRef pToCreatedDate As String = "", Optional ByRef pItemType As String = "", _
                           Optional ByRef pListIDAR() As String = Nothing, Optional ByRef pListID As String = "", Optional ByRef pReportErr As Boolean = False, Optional ByRef pCol As Collection = Nothing, Optional ByRef pAR() As String = Nothing, Optional ByRef pOutRetObj As Object = Nothing, Optional ByRef pOutReason As String = "") As Boolean

        Dim Ret As Integer
        Dim hr As Boolean
        Dim wSet As Boolean
        Dim ObjectType As String
        Dim Fld As String
        Dim qBTrace As Boolean

    End Function


End Class
