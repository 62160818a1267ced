' Adds QuickBooks items by type, undoes XML ampersand escapes in text, and provides deposit entry
' points, with Option Strict Off allowing late-bound member access. AddTheItem splits a
' colon-separated full name into leaf and parent, picks the tax code and converts price and cost
' to home currency. It then adds the parent recursively when the item lookup misses, dispatches on
' the type's first letter to a type-specific add routine, and records a result through
' AddItemToARandCollection. Failures go through shared dialog helpers, and a Cancel answer in RetB
' ends processing. DepositLineAddSub calls DepositAddSub unless Doing is "L".
Option Strict Off
Option Explicit On

Imports System.Web
Imports System.Web.Mail

Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Security


Partial Public Class QBCommonCL




#Region "Add Methods"

    ''' <summary>
    ''' Returns True when the item was added and, for results whose type text contains ITEM, cached;
    ''' the outputs are the chosen ItemTypeEnum, the created object, its Id and its SyncToken. pItem
    ''' may be a full name such as "Parts:Bolts", in which case only "Bolts" is sent to the add
    ''' routine, with "Parts" as its parent.
    ''' </summary>
    Public Function AddTheItem(ByRef pItem As String, ByRef pItemTypeStr As String, ByRef pOutOrItemType As Intuit.Ipp.Data.ItemTypeEnum, ByRef pOutObj As Intuit.Ipp.Data.Item, ByVal pAI As String, ByVal pAC As String, ByVal pAA As String, ByVal pAE As String, ByVal pPrice As String, ByVal pCost As String, ByVal pTax As String, Optional ByVal pDesc As String = "", Optional ByVal pTaxable As String = "", Optional ByVal pTaxIncludedStr As String = "", Optional ByVal pFrom As String = "", Optional ByVal pFrmMainChkUseItemDescInQB As Boolean = False, Optional ByVal pFrmMainUseNameIfDescBlank As Boolean = False, Optional ByRef pOutId As String = "", Optional ByRef pOutSyncToken As String = "", Optional ByVal pQtyOnHandStr As String = "", Optional pInventoryDateStr As String = "", Optional ByRef pOutReason As String = "") As Boolean
        'pFrom D=discount, else nothing

        Dim AddSubRet As Boolean
        Dim AddOne As Boolean

        Dim ctr As Integer = 0
        Dim Ctr2 As Integer = 0
        Dim Ctr3 As Integer = 0
        Dim Ctr4 As Integer = 0
        Dim Ctr5 As Integer = 0
        Dim ItemInventoryAddRet As Object
        Dim ItemInventoryRet As Intuit.Ipp.Data.Item

        Dim ItemSR As String
        Dim ItemSubSR As String
        Dim ItemSR2 As String
        Dim ItemParent As String
        Dim Cost As String
        Dim Cost2 As Double
        Dim Price As String
        Dim ID As String
        Dim [Type] As String
        Dim Price2 As Double
        Dim SalesTax2 As String
        Dim SalesTax As String
        Dim QtyOnHandStr As String

        Dim parentListID As String = ""

        Dim ItemRetTest As Object

        Dim l_TextName As String
        Dim l_TextParentRefName As String
        Dim l_TextSet As String


        l_TextName = ""
        l_TextParentRefName = ""
        l_TextSet = ""

        QtyOnHandStr = pQtyOnHandStr
        'pattern is importnat, if you put them only on rtn, it doesn't update the obj for the calls
        pOutReason = ""
        ' Outputs are reset before any early return so that callers never see values left from a
        ' previous item.
        pOutReason = ""
        pOutObj = Nothing
        pOutOrItemType = Nothing
        pOutId = ""
        pOutSyncToken = ""

        ' With QuickBooks not in use, the function returns False with the outputs already blank.
        If NotUsingQB Then Return False

        fnDebug("Pre Add The Item/Type/ptax/Taxable " & pItem & "/" & pItemTypeStr & "/" & pTax & "/" & pTaxable, 5, False, True, True, False, False)

        ItemSR = pItem
        ItemParent = ""
        Cost = pCost
        Price = pPrice

        ' sAR and sarCnt are not declared here. For "Parts:Bolts:Hex", sarCnt is 2, ItemSR becomes
        ' "Hex" and the array is cut to its first two parts, giving ItemParent "Parts:Bolts"; a
        ' name without a colon leaves ItemParent blank.
        sAR = Split(pItem, ":")
        sarCnt = UBound(sAR)

        If sarCnt > 0 Then
            ItemSR = sAR(sarCnt)
            ReDim Preserve sAR(sarCnt - 1)
            ItemParent = Join(sAR, ":")
        End If

        SalesTax = pTax

        DescOrig = pDesc

        ' The tax code is chosen here only when PaySalesTax > -1 and pTax is blank. A pTaxable
        ' starting with T, Y or 1 in any case ("yes", "True") picks TaxCode, and anything else
        ' such as "No" picks TaxNonCode; otherwise SalesTax keeps pTax.
        If PaySalesTax > -1 Then
            If pTax = "" And pTaxable <> "" Then
                If UCase(Left(pTaxable, 1)) = "T" Or UCase(Left(pTaxable, 1)) = "Y" Or UCase(Left(pTaxable, 1)) = "1" Then
                    SalesTax = TaxCode
                Else
                    SalesTax = TaxNonCode
                End If
            ElseIf pTax <> "" And pTaxable <> "" Then
                SalesTax = pTax
            End If
        End If


        ' The handler is armed only from this point, so a failure in the splitting and tax steps
        ' above is not routed to errorhandler.
        On Error GoTo errorhandler


        ' Val keeps the leading number, so "12.50" and "12.50 USD" both give 12.5 before
        ' conversion; the converted value is reformatted with CurrencyHomeFormat and passed on as
        ' text.
        If Price <> "" Then
            Price2 = Me.CurrencyConvert2HomeDbl(Val(Price), "")
            Price = Format(Price2, CurrencyHomeFormat)
        End If

        If Cost <> "" Then
            Cost2 = Me.CurrencyConvert2HomeDbl(Val(Cost), "")
            Cost = Format(Cost2, CurrencyHomeFormat)
        End If

        'could do this better with a call for the add
        AddOne = False


        If ItemParent <> "" Then

            ' A negative index from GetThisItemNdx means the parent isn't known, so it is added
            ' first. The child add that follows runs whether or not that succeeded, unless Cancel
            ' was chosen.
            Ctr2 = QBAPIV3Cl.GetThisItemNdx(ItemParent, -4, "", True, Nothing, Nothing, Nothing, False, Nothing, False, False, True, "", -9, "", "", "", 0, False, False, False, "", True, "", "")
            If Ctr2 < 0 Then
                parentListID = ""

                ' The recursive call repeats the same split on ItemParent, so for "A:B:C" it
                ' checks "A:B", which in turn checks and if needed adds "A", before "C" is added.
                ' The parent receives this call's type, price, cost and tax arguments but no
                ' quantity on hand.
                AddSubRet = Me.AddTheItem(ItemParent, pItemTypeStr, pOutOrItemType, ItemInventoryAddRet, pAI, pAC, pAA, pAE, Price, Cost, pTax, pDesc, pTaxable _
                                       , "", "", False, False, "", "", "", pInventoryDateStr, pOutReason)   ' pQtyOnHandStr - no, if we add company name which is a total, or desc, qty ?

                If Not AddSubRet Then
                    Msg = "Unable to add Parent=" & ItemParent & " for item=" & pItem
                    pOutReason = Msg

                    DoErrorsNoReturnStdCancel(Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)

                    ' RetB holds the answer from the dialog just shown. Cancel skips the child add
                    ' and leaves through the exit label with AddOne still False.
                    If RetB = MsgBoxResult.Cancel Then
                        frmMain_lblMsg_Text = "Canceled (ATI007334) " & Msg
                        GoTo errorhandlerBatchX
                    End If
                End If
            End If
        End If


        ' With both flags set, the description is the full name passed in, parent path included,
        ' not just the leaf.
        If pFrmMainChkUseItemDescInQB Then
            If pFrmMainUseNameIfDescBlank Then
                QBAPIV3Cl.Desc = pItem
            Else
                QBAPIV3Cl.Desc = DoReplace(DescOrig, "")
            End If
        Else
            'just take out _ or use everything in Desc after _
            QBAPIV3Cl.Desc = DoReplace(DescOrig, "")
        End If

        ' Dispatch uses only the first letter, case-insensitively: "Service" or "s" maps to
        ' Service, "I" to Inventory, "A" to Assembly, "N" to NonInventory, "G" to Group and "D" to
        ' Discount. Each branch sets pOutOrItemType before the add, so it is filled even when the
        ' add fails.
        If UCase(Left(pItemTypeStr, 1)) = "S" Then
            pOutOrItemType = Intuit.Ipp.Data.ItemTypeEnum.Service
            AddOne = ItemServiceAddSub(ItemSR, QBAPIV3Cl.Desc, Price, pAI, "", pAE, "", "", "", ItemParent, "", SalesTax, Cost, "", pOutObj, "", pTaxIncludedStr, "", "", pOutId, pOutSyncToken, "", pOutReason)
            If Not AddOne Then
                If RetB = MsgBoxResult.Cancel Then GoTo errorhandlerBatchX
            End If
        ElseIf UCase(Left(pItemTypeStr, 1)) = "I" Then
            pOutOrItemType = Intuit.Ipp.Data.ItemTypeEnum.Inventory
            AddOne = ItemInventoryAddSub(ItemSR, ItemParent, QBAPIV3Cl.Desc, "", Price, pAI, "", pAC, "", pAA, "", SalesTax, pTaxIncludedStr, Cost, QtyOnHandStr, pInventoryDateStr, pOutObj, pOutId, pOutSyncToken, "", "", pOutReason)
            If Not AddOne Then
                If RetB = MsgBoxResult.Cancel Then GoTo errorhandlerBatchX
            End If

        ElseIf UCase(Left(pItemTypeStr, 1)) = "A" Then
            pOutOrItemType = Intuit.Ipp.Data.ItemTypeEnum.Assembly

            AddOne = ItemInventoryAssemblyAddSub(ItemSR, ItemParent, QBAPIV3Cl.Desc, Price, pAI, pAC, pAA, SalesTax, Cost, QtyOnHandStr, pOutReason)
            If Not AddOne Then
                If RetB = MsgBoxResult.Cancel Then GoTo errorhandlerBatchX
            End If
            ' The assembly, group and discount branches don't receive the object by reference; it
            ' is taken from a shared QBAPIV3Cl field after the call.
            pOutObj = QBAPIV3Cl.ItemInventoryAssemblyRet
        ElseIf UCase(Left(pItemTypeStr, 1)) = "N" Then
            pOutOrItemType = Intuit.Ipp.Data.ItemTypeEnum.NonInventory
            AddOne = ItemNonInventoryAddSub(ItemSR, ItemParent, QBAPIV3Cl.Desc, "", Price, pAI, "", pAE, "", SalesTax, pTaxIncludedStr, Cost, pOutObj, pOutId, pOutSyncToken, "", "", pOutReason)
            If Not AddOne Then
                If RetB = MsgBoxResult.Cancel Then GoTo errorhandlerBatchX
            End If
        ElseIf UCase(Left(pItemTypeStr, 1)) = "G" Then
            pOutOrItemType = Intuit.Ipp.Data.ItemTypeEnum.Group
            AddOne = ItemGroupAddSub(ItemSR, QBAPIV3Cl.Desc, Price, pAI, pAE, ItemParent, SalesTax, Cost, "")
            If Not AddOne Then
                If RetB = MsgBoxResult.Cancel Then GoTo errorhandlerBatchX
            End If
            pOutObj = QBAPIV3Cl.ItemGroupRet
        ElseIf UCase(Left(pItemTypeStr, 1)) = "D" Then
            pOutOrItemType = Intuit.Ipp.Data.ItemTypeEnum.Discount
            ' Math.Abs makes a discount amount positive, e.g. "-5.00" is sent as 5.
            AddOne = ItemDiscountAddSub(ItemSR, QBAPIV3Cl.Desc, Math.Abs(Val(Price)), pAI, pAE, ItemParent, SalesTax, Cost, pOutReason)
            If Not AddOne Then
                If RetB = MsgBoxResult.Cancel Then GoTo errorhandlerBatchX
            End If
            pOutObj = QBAPIV3Cl.ItemDiscountRet

        Else

            ' An unrecognised type is reported and AddOne is set to False, which leads into the
            ' failure report below unless Cancel was already chosen.
            Msg = "Unknown Item Type in Add The Item=" & pItemTypeStr & ". Map may be incorrect"
            pOutReason = Msg

            DoErrorsNoReturnStdCancel(Msg, ErrorToString(), "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)

            If RetB = MsgBoxResult.Cancel Then frmMain_lblMsg_Text = "Operation Canceled (DTIA5332)"
            AddOne = False
        End If

        If Not AddOne Then

            If Not AddOne Then
                ' The message includes the record counter InCntWorkingOn and the last StatusCode
                ' and StatusMessage. A Cancel answer jumps to the exit, and any other answer falls
                ' through to the same exit with AddOne False.
                If RetB <> MsgBoxResult.Cancel Then
                    Msg = "Add Item failed rec#=" & InCntWorkingOn & " " & pItem & vbCrLf & _
                        StatusCode & " " & StatusMessage
                    pOutReason = Msg
                    DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & pItem & vbTab & Msg, "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)

                    If RetB = MsgBoxResult.Cancel Then
                        frmMain_lblMsg_Text = "Operation Stopped (DTIA5341)"
                        GoTo errorhandlerBatchX
                    End If
                End If
            End If

        Else
            Dim RetValStr As String

            RetValStr = ""

            If pOutObj Is Nothing Then
                fnDebug("Do The Item Add - pOutObj is nothing " & pItem, 5, False, True, True, False, False)
            Else
                RetValStr = pOutObj.Id
            End If

            ' Slot 5 of TheCountsAR is incremented for every successful add, including when the
            ' returned object is Nothing.
            TheCountsAR(5) += 1

            ItemRetTest = pOutObj

            ''dose NOT contain???  bad in VS, good in VB6
            If pOutObj IsNot Nothing Then [Type] = pOutObj.Type Else [Type] = ""

            ' Type is compared as text; only when it contains ITEM are ListID and EditSequence set
            ' and the item added to the arrays and collection.
            If InStr(UCase([Type]), "ITEM") > 0 Then

                ' ItemRetTest is typed Object, so Id and SyncToken.getValue are resolved at run
                ' time, which Option Strict Off allows.
                ListID = ItemRetTest.Id

                EditSequence = ItemRetTest.SyncToken.getValue

                ' AddOne is replaced by the cache result, so a failed cache update makes the whole
                ' call return False even though the add itself succeeded.
                AddOne = AddItemToARandCollection(pItem, ItemInventoryRet, pOutOrItemType, ItemRetTest, -9999, False, Nothing, "")
            End If

        End If

errorhandlerBatchX:
        fnDebug("Add the Item Exit " & AddOne & " " & pOutReason & " item=" & pItem, 5, False, True, True, False, False)
        Return AddOne

' With MyTesting, the debugger breaks and L = 0 resumes the failing statement. Otherwise the error
' is reported and Exit Function returns False, because the function name itself is never assigned.
errorhandler:
        Ern = Err.Number
        Erd = Err.Description

        Msg = "Pre Add The Item Err=" & Ern & " " & Erd & " " & WhereAt
        If MyTesting Then
            L = 0
            System.Diagnostics.Debugger.Break()
            If L = 0 Then
                Resume
            ElseIf L = 1 Then
                Return False
            ElseIf L = 2 Then
                Resume Next
            End If
        End If

        pOutReason = Msg

        DoErrorsNoReturnStdCancel(Msg, ErrorToString(), "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)

        If RetB = MsgBoxResult.Cancel Then lblMsg_Text = "Operation Stopped(5359)"

        Exit Function

    End Function

    ''' <summary>
    ''' Undoes XML ampersand escapes before text goes to QuickBooks. With DontDoRepSpecialChargify,
    ''' the reverse happens only when chkRepSpecCharsB4QB is set, turning " &amp; " into " &amp;amp;
    ''' "; the spaces are part of the match, so "A&amp;B" is untouched.
    ''' </summary>
    Public Function XMLClean2QBFC(pS As String, Optional DontDoRepSpecialChargify As Boolean = False _
                                  , Optional chkRepSpecCharsB4QB As Boolean = False, Optional ByRef pOutReason As String = "") As String

        XMLClean2QBFC = pS

        If DontDoRepSpecialChargify Then
            If chkRepSpecCharsB4QB Then
                '188103, ” & ” trips the error alert that the account name has these symbols not allowed
                XMLClean2QBFC = Replace(XMLClean2QBFC, " & ", " &amp; ")
            End If

        Else
            ' AmpAmpXMLStr is replaced first, then AmpXMLStr twice. Replace makes a single pass,
            ' so the second AmpXMLStr call catches an occurrence that only forms once the first
            ' has replaced text.
            XMLClean2QBFC = Replace(XMLClean2QBFC, AmpAmpXMLStr, "&")
            XMLClean2QBFC = Replace(XMLClean2QBFC, AmpXMLStr, "&")
            XMLClean2QBFC = Replace(XMLClean2QBFC, AmpXMLStr, "&")
        End If
    End Function

    ''' <summary>
    ''' Same unescaping as the default branch of XMLClean2QBFC; with DontDoRepSpecialChargify the
    ''' input is returned unchanged.
    ''' </summary>
    Public Function XMLClean2QBFCChargify(pS As String, Optional DontDoRepSpecialChargify As Boolean = False) As String
        XMLClean2QBFCChargify = pS

        If DontDoRepSpecialChargify Then

        Else
            XMLClean2QBFCChargify = Replace(XMLClean2QBFCChargify, AmpAmpXMLStr, "&")
            XMLClean2QBFCChargify = Replace(XMLClean2QBFCChargify, AmpXMLStr, "&")
            XMLClean2QBFCChargify = Replace(XMLClean2QBFCChargify, AmpXMLStr, "&")
        End If
    End Function

#End Region

#Region "Deposit"

    Public Function DepositAddSub(ByVal pAccntTo As String, ByRef pDepositAdd As Object, ByRef pRequestMsgSet As Object, Optional ByVal pDate As String = "", Optional ByVal pMemo As String = "", Optional ByVal pDoDoing As Boolean = True, Optional ByRef pOutReason As String = "") As Boolean
        'could send a string of bank accounts they loop or if different cant as we can colleect the sent deposits

        Dim ItemOne As Boolean
        'should be able to just get the settings to populate them in the system ??

        On Error GoTo errorhandler

        ' ItemOne is the return value; ErrorHandlerExit logs it with pOutReason and returns it.
        ItemOne = True



ErrorHandlerExit:
        fnDebug("Deposit Add Sub Exit " & ItemOne & " " & pOutReason, 5, False, True, True, False, False)
        Return ItemOne

errorhandler:

        Ern = Err.Number
        Erd = Err.Description

        If MyTesting Then
            System.Diagnostics.Debugger.Break()
            Resume
        End If

        Msg = ("Deposit Add Sub err=" & Ern & " " & Erd)

        pOutReason = Msg
        DoErrorsNoReturnCancelStop(Msg, "CRITICAL", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
        ' Unlike GoTo, Resume ErrorHandlerExit clears the error state before leaving through the
        ' common exit.
        Resume ErrorHandlerExit

    End Function

    ''' <summary>
    ''' Returns the result of DepositAddSub when pDoDoing is True and Doing is not "L". In the other
    ''' cases ItemOne keeps its default and the function returns False; pAccntTo, pDate and
    ''' pMainMemo are the values passed on to DepositAddSub.
    ''' </summary>
    Public Function DepositLineAddSub(ByVal pAccntTo As String, ByVal pAmt As String, ByVal pAccntFrom As String, ByRef pRequestMsgSet As Object, ByRef pDepositAdd As Object, Optional ByVal pMainMemo As String = "", Optional ByVal pDate As Object = Nothing, Optional ByVal pCheckNo As String = "", Optional ByVal pPaymentMethod As String = "", Optional ByVal pMemo As String = "", Optional ByVal pCust As String = "", Optional ByVal pClass As String = "", Optional ByVal pPaymentTxnID As String = "", Optional ByVal pPaymentLineTxnID As String = "", Optional ByVal pDoDoing As Boolean = True, Optional ByRef pOutReason As String = "") As Boolean
        'could send a string of bank accounts they loop or if different cant as we can colleect the sent deposits

        Dim ItemOne As Boolean
        Dim ItemTwo As Boolean
        Dim ItemThree As Boolean
        Dim ItemFour As Boolean
        Dim ItemFive As Boolean
        Dim ItemSix As Boolean

        Dim DepositAddMsg As String
        Dim DepositAddMsgSub As String
        Dim DepLineAddMsgSub As String
        Dim UserCanceled As Boolean

        Dim Ctr As Integer = 0
        Dim Ctr2 As Integer = 0
        Dim Ctr3 As Integer = 0
        Dim Ctr4 As Integer = 0
        Dim Ctr5 As Integer = 0

        Dim ListID As String = ""
        Dim EditSequence As String = ""
        Dim PaymentRefNumber As String = ""

        Dim strHold As String
        Dim strHold2 As String
        Dim strHold3 As String

        strHold = ""
        strHold2 = ""
        strHold3 = ""

        On Error GoTo errorhandler

        If pDoDoing Then 'saved in settings
            If Not Doing = "L" Then
                '210229 - lines get messed up why, is something not clearing or not set - need this - untrapped misently ubound, we did not have dep add yet - prolly seems like it
                ItemOne = DepositAddSub(pAccntTo, pDepositAdd, pRequestMsgSet, pDate, pMainMemo, True, "")

                ' pOutReason is set here because the call above passes a literal for its reason,
                ' so DepositAddSub's own message doesn't come back.
                If Not ItemOne Then pOutReason = "Deposit add failed "
            End If
        End If

ErrorHandlerExit:
        fnDebug("Depostit Line Add Sub Exit " & ItemOne & " " & pOutReason & " cust=" & pCust & " check=" & pCheckNo & " txnid=" & pPaymentTxnID, 5, False, True, True, False, False)
        Return ItemOne

errorhandler:

        Ern = Err.Number
        Erd = Err.Description

        If MyTesting Then
            System.Diagnostics.Debugger.Break()
            Resume
        End If

        Msg = ("Deposit Line Add Sub IIF err=" & Ern & " " & Erd)
        ' This handler doesn't set pOutReason, and its dialog offers only continue or terminate;
        ' Resume ErrorHandlerExit then returns ItemOne as it stood.
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Resume ErrorHandlerExit

    End Function

#End Region

    Private Sub setManageConnectionToConnect()
    End Sub

End Class
