' Imports the Intuit data types and interop helpers used by the partial QBCommonCL methods that
' follow. The first method validates a date and forwards a time-activity add to
' QBAPIdTimeActivityAddSub. The last loads one QuickBooks Online item into slot ndx of the
' class-wide ItemX arrays, then calls AddItemToAR. Both report through pOutReason and fnDebug.
' Both use On Error handlers that skip the qbErrNotInVer error, halt under MyTesting, and
' otherwise show a dialog before leaving through exit_function.
#Region "Imports"
Imports QBOAPIV3VS2010.CommonStubNew
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports QBOAPIV3VS2010.QBAPIV3Cl
Imports Intuit.Ipp.Data
Imports System.Collections.ObjectModel

#End Region

Partial Public Class QBCommonCL


    'TimeActivity Object
    Public Function TimeTrackingAddSub(ByVal pEntityType As String, ByVal pEntity As String,
            ByVal pItem As String, ByVal pDurationAR() As Short, ByRef pDate As String,
            Optional ByVal pRate As String = "",
            Optional ByVal pCust As String = "", Optional ByVal pClass As String = "",
            Optional ByVal pClassId As String = "", Optional ByVal pNotes As String = "",
            Optional ByVal pItemPayroll As String = "",
            Optional ByVal pBillableStatus As Object = "",
            Optional ByVal pStartTime As Date = Nothing, Optional ByVal pEndTime As Date = Nothing,
            Optional ByRef pOutRetObj As TimeActivity = Nothing,
            Optional ByRef pTimeTrackingAdd As TimeActivity = Nothing,
            Optional ByRef pOutId As String = "", Optional ByRef pOutSyncToken As String = "",
            Optional ByVal pDepartment As String = "", Optional ByRef pOutInDepartment As String = "",
            Optional ByRef pOutReason As String = "") As Boolean
        Dim bRetB As Boolean
        Dim pDateToUse As Date
        Dim sNotes As String

        Const sMod As String = "QBAPI._TTA"
        Const sModT As String = sMod & "\"

        On Error GoTo vbDoErrorHandler
        pOutReason = ""
        Dim sProc As String = "Time Tracking Add Sub Entered "
        fnDebug(sProc, 5, False, True, True, False, False)

        sNotes = pNotes

        ' The date is chosen in order: a non-empty pDate must parse, or the call fails with a
        ' reason; an empty pDate falls back to pStartTime. For example, pDate "abc" returns False
        ' without calling the API.
        If pDate <> "" Then
            If IsDate(pDate) Then
                pDateToUse = pDate
            Else

                pOutReason = "Time Tracking Date is invalid " & pDate
                GoTo exit_function
            End If
        ElseIf pStartTime > Nothing Then
            pDateToUse = pStartTime
        End If

        ' pDurationAR needs at least two elements; its first two are passed as separate duration
        ' parts, and a shorter array raises an index error that goes to the handler. pOutReason is
        ' handed through so the API's reason reaches the caller.
        bRetB = QBAPIdTimeActivityAddSub(pDateToUse, pStartTime,
                        pEndTime, pDurationAR(0), pDurationAR(1), 0, 0, pRate,
                        pEntity,
                        "", "", "", pCust,
                        "", pDepartment, pOutInDepartment, pClass,
                        pClassId, pItem, "", pItemPayroll,
                        "", pBillableStatus, pNotes,
                         False, Nothing, "", "", Nothing, pOutReason)

exit_function:
        sProc = "Time Tracking Add Sub Exit " & bRetB & " " & pOutReason
        fnDebug(sProc, 5, False, True, True, False, False)
        Return bRetB

vbDoErrorHandler:

        Ern = Err.Number
        Erd = Err.Description
        Msg = "Time Tracking Add Sub err=" & Err.Number & " " & Erd

        If MyTesting Then
            ' Under MyTesting, Stop breaks into the debugger and Resume retries the failing
            ' statement.
            Stop : Resume
        End If

        ' qbErrNotInVer is skipped so processing continues at the next statement.
        If Ern = qbErrNotInVer Then Resume Next
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)

        Resume exit_function

    End Function

    ''' <summary>
    ''' Returns the default False at once and leaves every ByRef argument unchanged.
    ''' </summary>
    Public Function AddCustomerToARFromRetMoved(ByRef pRet As Customer, ByRef pNdx As Integer,
    Optional ByRef pMarkConfirmed As Boolean = True, Optional ByRef pCustomerDeltaRet As Customer = Nothing,
    Optional ByRef pAddToCOl As Boolean = True, Optional ByVal pFrmSettings_cboExternalLinkCustomer_Text As String = "",
    Optional ByRef pOutReason As String = "") As Boolean
        Dim bRetB As Boolean
        Return bRetB

    End Function


    Public Function AddItemToARandCollection(ByVal pItem As String, ByVal pOrObj As Intuit.Ipp.Data.Item,
            ByRef pItemType As ItemTypeEnum, Optional ByVal pObjRet As Object = Nothing, Optional ByVal pNdx As Integer = -9999, Optional ByVal pAddToCol As Boolean = False, Optional ByRef pCol As Microsoft.VisualBasic.Collection = Nothing, Optional ByRef pOutReason As String = "") As Boolean
        Dim bRetB As Boolean

        Dim sProc As String
        Dim pVersAR(), sFullName, sName As String
        Dim pObj As Intuit.Ipp.Data.Item
        Dim sGuid As String
        Dim sEditSequence As String

        Dim sId As String
        Dim sOrir As String, stmp, sItemType As String
        Dim i, ndx As Integer
        Dim thisID As String
        sFullName = ""
        sId = ""
        sOrir = ""
        sItemType = ""
        stmp = ""
        On Error GoTo vbDoErrorHandler

        pOutReason = ""
        ' The slot is the shared ItemXndx unless the caller passes pNdx of zero or more; the
        ' default -9999 keeps ItemXndx.
        ndx = ItemXndx
        WhereAt = "ARTARC, Entered " & pItem
        If pNdx > -1 Then
            ndx = pNdx
        End If
        ' pOrObj is used only when no pObjRet is given; otherwise pObjRet is cast to Item, and a
        ' non-Item raises an error that goes to the handler.
        If pOrObj IsNot Nothing AndAlso pObjRet Is Nothing Then
            pObj = pOrObj
        Else
            'use the object array version for the time being only
            pObj = DirectCast(pObjRet, Intuit.Ipp.Data.Item)
        End If
        sGuid = ListID
        sEditSequence = EditSequence

        i = ndx + 30
        Dim eItemType As ItemTypeEnum
        CheckItemXBounds(False, 200, 100, i, False, False, "")

        ItemObj = pObj

        WhereAt = "After Items"
        ' Keeps both forms of a colon-separated name: "Parts:Bolts:Hex" stores "Hex" in
        ' ItemXNameAR and the whole string in ItemXFNAR.
        sAR = Split(pItem, ":")
        sarCnt = UBound(sAR)
        'want to store both the Item FullName and the basic Item Name
        sName = pItem
        If sarCnt > -1 Then
            sName = sAR(sarCnt)
        End If
        ItemXNameAR(ndx) = sName
        ItemXFNAR(ndx) = pItem
        ItemXDBProdIDAR(ndx) = TheDBProductID

        ' Quantities are reset first, so a reused slot never keeps an earlier item's counts.
        ItemXQtyOnHandDblAR(ndx) = 0
        ItemXQtyOnOrderDblAR(ndx) = 0
        ItemXQtyOnSalesOrderDblAR(ndx) = 0

        If pObj IsNot Nothing Then
            If pItemType = Intuit.Ipp.Data.ItemTypeEnum.NonInventory OrElse pItemType = Intuit.Ipp.Data.ItemTypeEnum.Inventory Then
                ' Missing quantity values are tolerated here and leave the zero set above.
                On Error Resume Next
                QBGetVal(pObj.QtyOnHand, ItemXQtyOnHandDblAR(ndx), False, False, False)
                QBGetVal(pObj.QtyOnPurchaseOrder, ItemXQtyOnOrderDblAR(ndx), False, False, False)
                On Error GoTo vbDoErrorHandler
            End If


            ' The enum value is stored first; it is replaced by a type string below when the
            ' item's own Type maps to a non-negative code.
            ItemXTypeStrAR(ndx) = pItemType
            If pNdx < 0 Then
                ThisItemNdx = ndx
            End If

            If pAddToCol Then
                i = i
            End If
            ' A pending stop request sets RetB to 2 and leaves with False before AddItemToAR runs.
            If bStop Then
                bStopIgnore = False
                RetB = 2
                GoTo exit_function
            End If

            If Not AddItemToAR(pItem, pOrObj, pObj, pItemType, pAddToCol, pNdx, pCol, pOutReason) Then
                i = i
                GoTo exit_function
            End If

            WhereAt = "After Items 222"

            sItemType = pObj.Type
            eItemType = GetItemOrirFromString(sItemType, "")

            WhereAt = "After Items 222111"
            ' An unrecognised pObj.Type shows a dialog and returns False; Cancel also sets the
            ' main-form message.
            If eItemType < 0 Then
                Msg = "Add Item To AR And Collectoin - bad Orir Type=" & sItemType
                pOutReason = Msg
                pOutReason = Msg
                DoErrorsNoReturnStd(Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
                If RetB = MsgBoxResult.Cancel Then
                    frmMain_lblMsg_Text = "Operation canceled (AITC 120)"
                    GoTo exit_function
                End If
                GoTo exit_function
            End If
            WhereAt = "After Items 222112"
            ItemXTypeAR(ndx) = eItemType
            If eItemType > -1 Then
                ItemXTypeStrAR(ndx) = GetItemTypeStringFromOrir(eItemType, ItemXTypeCodeAR(ndx), "")

            Else
                If MyTesting Then Stop
            End If

            ' The fifth character of the type string decides extra reads: I, A, N or S load the
            ' preferred vendor, and the manufacturer part number is read unless the string starts
            ' with S.
            stmp = Mid(ItemXTypeStrAR(ndx), 5, 1)
            If stmp = "I" Or stmp = "A" Or stmp = "N" Or stmp = "S" Then
                QBGetValFN(pObj.PrefVendorRef, ItemXPrefVendorAR(ndx), False, False)

                If Left(ItemXTypeStrAR(ndx), 1) <> "S" Then
                    QBGetVal(pObj.ManPartNum, ItemXMPNAR(ndx), False, False, False)
                End If

            End If
            WhereAt = "After Items 222113"
            ' Desc here is a class-level value, not a field read from pObj.
            ItemXDescAR(ndx) = Desc
            WhereAt = "After Items 222114"

        End If
        ' Sets the shared bIsItemGroup when the current item slot holds a Group type.
        If ThisItemNdx > -1 Then
            WhereAt = "after items 222555"
            If ItemXTypeAR(ThisItemNdx) = Intuit.Ipp.Data.ItemTypeEnum.Group Then
                WhereAt = "after items 222556"
                bIsItemGroup = True
            End If
            WhereAt = "after items 222557"
        End If

        bRetB = True

exit_function:
        ' Logs only on failure or when a reason was set, so successful loads stay quiet.
        If (Not bRetB) OrElse pOutReason <> "" Then
            sProc = "Add Item to AR and Collection Exit " & bRetB & " " & pOutReason
            fnDebug(sProc, 5, False, True, True, False, False)
        End If
        Return bRetB

vbDoErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Add Item To AR and Collection err=" & Ern & " " & Erd & " " & WhereAt

        If MyTesting Then
            ' Error 438 (member not supported by the object) and qbErrNotInVer both resume at the
            ' next statement, so properties absent from an item are skipped.
            If Ern = 438 Or Ern = qbErrNotInVer Then
                Resume Next
            End If
            Stop
            If Ern = 438 Or Ern = qbErrNotInVer Then
                Resume Next
            End If
            Resume
        End If
        If Ern = 438 Or Ern = qbErrNotInVer Then Resume Next

        If MyTesting Then
            Stop : Resume
        End If

        pOutReason = Msg
        pOutReason = Msg
        DoErrorsNoReturnStd(Msg, "ERROR", "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)

        Resume exit_function

    End Function


End Class
