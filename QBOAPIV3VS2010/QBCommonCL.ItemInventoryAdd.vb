' Builds QuickBooks Online item records through QBAPIV3Cl.QBAPIItemAddSub for inventory, assembly
' and non-inventory items. It also has a helper that copies a positional string array into an
' address object. Each add routine resets its ByRef outputs and derives a tax flag from the tax
' codes and QBAPIV3Cl.QBCountry. It then places its arguments into fixed slots of the long
' QBAPIItemAddSub parameter list and returns that call's Boolean. Errors go to a local handler
' that builds Msg from Err, copies it into pOutReason and shows a dialog, and the exit label
' writes a debug trace.
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Web
Imports System.Web.Mail

Imports Intuit.Ipp.Data
Imports Intuit.Ipp.LinqExtender
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.DataService

Partial Public Class QBCommonCL

    '-----------------------------------------------------
    Private Function CopyAddrARToObj(ByVal pAddrObj As Object, ByRef pAddrAR() As String, Optional ByRef pBlanksOK As Boolean = True, Optional ByRef pOutReason As String = "") As Boolean
        ' Copies slots 0-3 into Addr1-Addr4, 11 into Note, 13 into City, 14 into
        ' CountrySubDivisionCode, 15 into PostalCode and 16 into Country, so the array needs an
        ' upper bound of at least 16. pAddrObj is a late-bound Object, so a property it lacks
        ' raises error 438 at run time rather than failing to compile.
        On Error GoTo DoError

        ' An array whose elements all join to an empty string counts as no address: the object is
        ' left untouched and False is returned. For example {"", "", "Suite 4", ...} joins to
        ' "Suite 4", so copying goes ahead.
        If Join(pAddrAR, "") = "" Then Return False

        ' pBlanksOK is passed unchanged to QBSetVal for every field, so how an empty slot is
        ' treated is decided there.
        QBSetVal(pAddrObj.Addr1, pAddrAR(0), pBlanksOK, False, False, True, False, "")
        QBSetVal(pAddrObj.Addr2, pAddrAR(1), pBlanksOK, False, False, True, False, "")
        QBSetVal(pAddrObj.Addr3, pAddrAR(2), pBlanksOK, False, False, True, False, "")
        QBSetVal(pAddrObj.Addr4, pAddrAR(3), pBlanksOK, False, False, True, False, "")
        QBSetVal(pAddrObj.Note, pAddrAR(11), pBlanksOK, False, False, True, False, "")

        QBSetVal(pAddrObj.Country, pAddrAR(16), pBlanksOK, False, False, True, False, "")
        QBSetVal(pAddrObj.City, pAddrAR(13), pBlanksOK, False, False, True, False, "")
        QBSetVal(pAddrObj.CountrySubDivisionCode, pAddrAR(14), pBlanksOK, False, False, True, False, "")
        QBSetVal(pAddrObj.PostalCode, pAddrAR(15), pBlanksOK, False, False, True, False, "")

        ' This is also reached after the handler skipped a field with Resume Next, so True means
        ' the address was non-empty, not that every field was set.
        Return True

DoError:
        ' Ern and Erd are captured before any later call can reset Err.
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Copy AddrARToObj Err=" & Ern & " " & Erd

        ' Error 438 or qbErrNotInVer resumes at the statement after the failing QBSetVal, skipping
        ' just that field, so only other errors reach the MyTesting block.
        If Ern = 438 Or Ern = qbErrNotInVer Then Resume Next
        ' With MyTesting set, other errors break into the debugger, and Resume retries the same
        ' statement.
        If MyTesting Then
            If Ern = 438 Or Ern = qbErrNotInVer Then Resume Next
            Debugger.Break()
            Resume
        End If
        If Ern = 438 Or Ern = qbErrNotInVer Then Resume Next
        ' Otherwise the message goes back in pOutReason and is shown with YES/NO choices. The
        ' function then ends without a Return, so its result is False.
        pOutReason = Msg
        DoErrorsNoReturnStd(Msg, "CRITICAL", "Hit YES to continue, NO to terminate", vbYesNo, 7, False, False, True, 1, True, Nothing)

        '---------------------------------------------------
    End Function
    ''' <summary>
    ''' Adds an Inventory-type item and hands back the created Item, its Id and its SyncToken
    ''' through pOutItemRet, pOutId and pOutSyncToken. Price, cost and quantity stay strings and are
    ''' passed to QBAPIItemAddSub without conversion.
    ''' </summary>
    Function ItemInventoryAddSub(Optional ByVal pName As String = "", Optional ByVal pParent As String = "", Optional ByVal pDesc As String = "", Optional ByVal pDescPurchase As String = "", Optional ByVal pPrice As String = "", Optional ByVal pAccnt As String = "", Optional ByVal pAccntId As String = "", Optional ByVal pAccntCOGS As String = "", _
                            Optional ByVal pAccntCOGSId As String = "", Optional ByVal pAccntAsset As String = "", Optional ByVal pAccntAssetId As String = "", Optional ByVal pTax As String = "", Optional ByVal pTaxIncludedStr As String = "", Optional ByVal pCost As String = "", Optional ByVal pQty As String = "", Optional ByVal pInventoryDateStr As String = "", Optional ByRef pOutItemRet As Intuit.Ipp.Data.Item = Nothing, Optional ByRef pOutId As String = "", Optional ByRef pOutSyncToken As String = "", Optional ByVal pSKU As String = "", Optional ByVal pTaxCode As String = "", Optional ByRef pOutReason As String = "") As Boolean
        ' Static keeps level across calls; it is decremented at each exit and never incremented
        ' here, so the logged value falls by one per call.
        Static level As Short

        On Error GoTo DoError
        Dim ThisQBIsNonTaxable As Boolean

        fnDebug("Item Inventory AddSub Entered " & pName & "\" & pParent, 5, False, True, True, False, False)
        ' The flag is True when either tax code equals TAX in any letter case, or when the company
        ' is not US. It is False only for a US company where neither code is TAX. For example, US
        ' with pTax "tax" gives True, US with "NON" and "" gives False, and any other QBCountry
        ' gives True.
        ThisQBIsNonTaxable = Not (UCase(pTaxCode) <> "TAX" AndAlso UCase(pTax) <> "TAX" AndAlso QBAPIV3Cl.QBCountry = "US")
        ' Outputs are cleared first, so an early exit on a bad date never leaves values from an
        ' earlier call.
        pOutReason = ""
        pOutItemRet = Nothing
        pOutId = ""
        pOutSyncToken = ""

        ' An empty date defaults to today as yyyy-MM-dd. A non-empty value that IsDate rejects
        ' ends the call with False and a reason before anything is sent.
        If pInventoryDateStr = "" Then
            pInventoryDateStr = Format(Today, "yyyy-MM-dd")
        ElseIf Not IsDate(pInventoryDateStr) Then
            pOutReason = "Start Inventory date is invalid " & pInventoryDateStr
            GoTo ExitItemAdd
        End If
        'cleanup
        If pTax = "" Then pTax = pTaxCode   'assume if no tax code, tax applies to taxable
        If pTaxCode = "" Then pTaxCode = pTax
        'add it
        ItemInventoryAddSub = QBAPIV3Cl.QBAPIItemAddSub(pOutItemRet, pName, ItemTypeEnum.Inventory, pAccnt, pAccntId, pAccntCOGS, _
            pAccntCOGSId, pAccntAsset, pAccntAssetId, pDesc, pDescPurchase, pPrice, pCost, _
            pTaxCode, Nothing, Nothing, Nothing, pTaxIncludedStr, ThisQBIsNonTaxable, Nothing, Nothing, Nothing, Nothing, pParent, Nothing, _
            pQty, Nothing, False, True, "", CDate(pInventoryDateStr), Nothing, pOutId, pOutSyncToken, pSKU, pOutReason)
        GoTo ExitItemAdd

DoError:
        Ern = Err.Number
        Erd = Err.Description

        Msg = "Item Inventory Add Sub Err=" & Ern & " " & Erd
        ' Under MyTesting, the error breaks into the debugger and Resume retries the failing
        ' statement. Otherwise the message is prefixed and returned in pOutReason.
        If MyTesting Then Debugger.Break() : Resume
        Msg = "Unable to complete Item Inventory Add " & vbNewLine & Msg
        pOutReason = Msg
        pOutReason = Msg
        DoErrorsNoReturnStd(Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", vbYesNoCancel, 7, False, False, True, 1, True, Nothing)
        ' A Cancel choice only sets the status text; in every case control resumes at the exit
        ' label with the result as last assigned.
        If RetB = MsgBoxResult.Cancel Then formMainlblMsgText = "Operation aborted (IIA38)"
        Resume ExitItemAdd

ExitItemAdd:
        level -= 1
        fnDebug("ItemInventory AddSub Exit " & ItemInventoryAddSub & " " & pOutReason & " level=" & level, 5, False, True, True, False, False)

        '---------------------------------------------------
    End Function
    ''' <summary>
    ''' Adds an Assembly-type item, forwarding only the name, the income and COGS accounts, the
    ''' price and the cost. The created item is written to the shared QBAPIV3Cl.ItemServiceRet
    ''' rather than to a parameter.
    ''' </summary>
    Function ItemInventoryAssemblyAddSub(Optional ByRef pName As String = "", Optional ByRef pParent As String = "", Optional ByRef pDesc As String = "", Optional ByRef pPrice As String = "", Optional ByRef pAccnt As String = "", Optional ByRef pAccntCOGS As String = Nothing, Optional ByRef pAccntAsset As String = "", Optional ByRef pTax As String = "", Optional ByRef pCost As String = "", Optional ByRef pQty As String = "", Optional ByRef pOutReason As String = "") As Boolean
        On Error GoTo DoError

        fnDebug("ItemInventoryAssembly AddSub Entered ", 5, False, True, True, False, False)
        ItemInventoryAssemblyAddSub = QBAPIV3Cl.QBAPIItemAddSub(QBAPIV3Cl.ItemServiceRet, pName, ItemTypeEnum.Assembly, pAccnt, Nothing, pAccntCOGS, Nothing, Nothing, Nothing, Nothing, Nothing, pPrice, pCost, _
            Nothing, Nothing, Nothing, Nothing, "", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
            False, True, "", Nothing, Nothing, "", "", "", pOutReason)

        GoTo ExitItemInventoryAssemblyAdd

DoError:
        'ignore "not in my version" errors because we are updating QBSDK and sometimes use non-avail fields (as long as it is not used it is OK)
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Item Inventory Assembly Add Sub ErrX " & Ern & " " & Erd
        ' Under MyTesting, the debugger breaks and Resume retries. Otherwise, negative error
        ' numbers get a prefix naming the item.
        If MyTesting Then Debugger.Break() : Resume
        If Ern < 0 Then Msg = "There was an error with the data and the item could not be added. Something may be missing item=" & pName & vbNewLine & Msg
        ' If the add call itself raised qbErrNotInVer, Resume Next lands on the GoTo to the exit
        ' trace, and the result stays False.
        If Err.Number = qbErrNotInVer Then Resume Next
        pOutReason = Msg
        DoErrorsNoReturnStdCancel(Msg, ErrorToString(), "Hit YES to continue, NO to terminate, Cancel to STOP process", vbYesNoCancel, 7, False, False, True, 1, True, Nothing)
        ' Cancel sets the status text and leaves at once, skipping the exit trace; any other
        ' choice resumes at the trace.
        If RetB = MsgBoxResult.Cancel Then formMainlblMsgText = "Operation Aborted (IIAAS11765)" : Exit Function
        Resume ExitItemInventoryAssemblyAdd

ExitItemInventoryAssemblyAdd:

        fnDebug("Item Inventory Assembly Add Sub Exit " & ItemInventoryAssemblyAddSub & " " & pOutReason, 5, False, True, True, False, False)

        '----------------------------------------------------
    End Function
    ''' <summary>
    ''' Adds a NonInventory item, passing the expense account where ItemInventoryAddSub passes the
    ''' COGS account and Nothing in the asset slots; no quantity or date is sent. Unlike
    ''' ItemInventoryAddSub, it does not copy pTax and pTaxCode into each other, so only pTaxCode is
    ''' forwarded.
    ''' </summary>
    Function ItemNonInventoryAddSub(Optional ByRef pName As String = "", Optional ByRef pParent As String = "", Optional ByRef pDesc As String = "", Optional ByRef pDescOurchase As String = "", Optional ByRef pPrice As String = "", Optional ByRef pAccnt As String = "", Optional ByVal pAccntId As String = "", Optional ByRef pAccntExpenses As String = "", Optional ByRef pAccntExpensesId As String = "", Optional ByRef pTax As String = "", Optional ByVal pTaxIncludedStr As String = "", Optional ByRef pCost As String = "", Optional ByRef pOutItemRet As Intuit.Ipp.Data.Item = Nothing, Optional ByRef pOutId As String = "", Optional ByRef pOutSyncToken As String = "", Optional ByVal pSKU As String = "", Optional ByVal pTaxCode As String = "", Optional ByRef pOutReason As String = "") As Boolean
        Static level As Short

        On Error GoTo DoError

        Dim ThisQBIsNonTaxable As Boolean
        ' Same rule as in ItemInventoryAddSub: True unless the company is US and neither code is
        ' TAX.
        ThisQBIsNonTaxable = Not (UCase(pTaxCode) <> "TAX" AndAlso UCase(pTax) <> "TAX" AndAlso QBAPIV3Cl.QBCountry = "US")

        fnDebug("Item NonInventory AddSub Entered " & pName & "/" & pParent, 5, False, True, True, False, False)
        pOutReason = ""
        pOutItemRet = Nothing
        pOutId = ""
        pOutSyncToken = ""

        ItemNonInventoryAddSub = QBAPIV3Cl.QBAPIItemAddSub(pOutItemRet, pName, ItemTypeEnum.NonInventory, pAccnt, pAccntId, pAccntExpenses, pAccntExpensesId,
                                    Nothing, Nothing, pDesc, pDescOurchase, pPrice, pCost, _
                                    pTaxCode, Nothing, Nothing, Nothing, pTaxIncludedStr, ThisQBIsNonTaxable, Nothing, Nothing, Nothing, Nothing, pParent, Nothing, Nothing, Nothing, _
                                    False, True, "", Nothing, Nothing, pOutId, pOutSyncToken, pSKU, pOutReason)

        GoTo ExitItemAdd

DoError:
        Ern = Err.Number
        Erd = Err.Description

        Msg = "Item NonInventory Add Sub Err=" & Ern & " " & Erd
        If MyTesting Then Debugger.Break() : Resume
        ' Outside MyTesting, qbErrNotInVer resumes after the failing statement instead of being
        ' reported.
        If Ern = qbErrNotInVer Then Resume Next
        Msg = "Unable to complete Non Inventory  Add " & vbNewLine & Msg
        pOutReason = Msg
        DoErrorsNoReturnStd(Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", vbYesNoCancel, 7, False, False, True, 1, True, Nothing)
        ' Cancel only sets the status text; control still resumes at the exit trace.
        If RetB = MsgBoxResult.Cancel Then formMainlblMsgText = "Operation aborted (NIA38)"
        Resume ExitItemAdd

ExitItemAdd:
        level -= 1
        fnDebug("Item Non Inventory Add Sub Exit " & ItemNonInventoryAddSub & " " & pOutReason & " Level=" & level, 5, False, True, True, False, False)

    End Function
    ''' <summary>
    ''' Has no body, so it returns False and leaves every ByRef argument as passed.
    ''' </summary>
    Function ItemGroupAddSub(ByRef pItem As String, ByRef pDesc As String, ByRef pPrice As String, ByRef pAccnt As String, Optional ByRef pAccntExpense As String = "", Optional ByRef pParent As String = "", Optional ByRef pTax As String = "", Optional ByRef pCost As String = "", Optional ByRef pOutReason As String = "") As Boolean

    End Function

End Class
