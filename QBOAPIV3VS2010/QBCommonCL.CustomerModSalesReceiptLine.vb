' Updates an existing customer and adds an item line to a sales receipt, delegating the work to
' QBAPIV3Cl in both cases. The customer update checks that an id and an edit sequence are given,
' opens the connection and seeds QBAPIV3Cl.CustomerMod with them. It then lets QBAPICustomerModSub
' apply the field values, and keeps the returned customer in QBAPIV3Cl.CustomerRet. The sales
' receipt line add resolves a tax code name from a taxable flag and creates the receipt header
' through SalesReceiptAddSub unless the shared Doing mode is "L". It then passes the line values
' and the caller's pLineAR list to QBAPIAddSalesLine. Both log entry and exit with fnDebug and
' report errors through the shared error dialog in CommonStubNew.
Imports DevDefined.OAuth
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.LinqExtender
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.DataService

Partial Public Class QBCommonCL

#Region "  Variable Declarations "

    '--- Locally Identified 

    '------------------------------------------------------------------------------------------------------------------------ +



#End Region

#Region "  Customer Functions "

    '-----------------------------------------------------------------------------------------------
    Public Function CustomerModSub(ByRef pListID As String, _
                          ByVal pEditSequence As String, _
                          Optional ByVal pName As String = "", _
                          Optional ByVal pNotes As String = "", _
                          Optional ByVal pAccntNo As String = "", _
                          Optional ByVal pParent As String = "", _
                          Optional ByVal pParentId As String = Nothing, _
                          Optional ByVal pLName As String = Nothing, _
                          Optional ByVal pFName As String = Nothing, _
                          Optional ByVal pMName As String = Nothing, _
                          Optional ByVal pSalutation As String = "", _
                          Optional ByVal pSuffix As String = "", _
                          Optional ByVal pCompany As String = Nothing, _
                          Optional ByVal pPhone As String = Nothing, _
                          Optional ByVal pPhoneAlt As String = Nothing, _
                          Optional ByVal pPhoneMobile As String = Nothing, _
                          Optional ByVal pFax As String = Nothing, _
                          Optional ByVal pBAddrAR As String() = Nothing, _
                          Optional ByVal pSAddrAR As String() = Nothing, _
                          Optional ByVal pEmail As String = Nothing, _
                          Optional ByVal pWeb As String = Nothing, _
                          Optional ByVal pActive As String = Nothing, _
                          Optional ByVal pContact As String = Nothing, _
                          Optional ByVal pContactAlt As String = Nothing, _
                          Optional ByVal pTaxCode As String = Nothing, _
                          Optional ByVal pTaxCodeId As String = Nothing, _
                          Optional ByVal pIsTaxableStr As String = "", _
                          Optional ByVal pIsJob As Boolean = False, _
                          Optional ByVal pBillWithParent As Boolean = False, _
                          Optional ByVal pPaymentMethod As String = Nothing, _
                          Optional ByVal pPaymentMethodId As String = Nothing, _
                          Optional ByVal pTerms As String = Nothing, _
                          Optional ByVal pTermsId As String = Nothing, _
                          Optional ByVal pDeliveryMethod As String = Nothing, _
                          Optional ByVal pResaleNum As String = Nothing, _
                          Optional ByVal pSparse As Boolean = True, _
                          Optional ByVal pRep As String = "", _
                          Optional ByVal pType As String = "", _
                          Optional ByVal pPager As String = "", _
                          Optional ByVal pLimit As String = "", _
                          Optional ByVal pTaxItem As String = "", _
                          Optional ByVal pCreditCardName As String = "", _
                          Optional ByVal pCreditCardAddr As String = "", _
                          Optional ByVal pCreditCardPostal As String = "", _
                          Optional ByVal pCreditCard As String = "", _
                          Optional ByVal pCreditCardDate As String = "", _
                          Optional ByVal pCreditCardMM As String = "", _
                          Optional ByVal pCreditCardYYYY As String = "", _
                          Optional ByRef pOutEditSequence As String = "", _
                          Optional ByRef pOutRetObj As Intuit.Ipp.Data.Customer = Nothing, _
                          Optional ByRef pOutReason As String = "") As Boolean
        ' Errors jump to L1, which in normal use reports the error and resumes at L0, so the exit
        ' is logged and the current result is returned.
        On Error GoTo L1
        ' Outputs are cleared at the start, so a rejected or failed call hands back no values from
        ' a previous call.
        pOutReason = ""
        pOutEditSequence = ""
        pOutRetObj = Nothing
        Dim wkMsgT As String
        wkMsgT = "Customer Mod Sub " & pListID
        CommonStubNew.fnDebug(wkMsgT, 5, False, True, True, False, False)

        ' Localized References a specific company so that multicompany calls more than one.
        If pListID = "" OrElse pEditSequence = "" Then
            ' Without both an id and an edit sequence nothing is sent. Control falls through to L0
            ' and returns False, the default of the unassigned function name, with this reason.
            pOutReason = "ListID and/or EditSequence is missing "
        Else
            ' The connection is opened before the customer object is prepared.
            QBOpen("", True, False, "", False, True, "XML", "")

            'load customer fields  
            QBAPIV3Cl.CustomerMod = New Intuit.Ipp.Data.Customer

            ' Id selects the stored customer and SyncToken carries the caller's edit sequence. The
            ' remaining values are passed separately to QBAPICustomerModSub together with this
            ' object.
            QBAPIV3Cl.CustomerMod.Id = pListID
            QBAPIV3Cl.CustomerMod.SyncToken = pEditSequence


            ' Unset fields go through as Nothing or empty strings exactly as the caller gave them.
            ' The Boolean result becomes this function's result, and pOutRetObj receives the
            ' returned customer. The literal True and the three empty strings near the end fill
            ' fixed positions, so the argument order must match the called method's declaration.
            CustomerModSub = QBAPIV3Cl.QBAPICustomerModSub(pOutRetObj, _
                               QBAPIV3Cl.CustomerMod, _
                               pName, _
                               pLName, _
                               pFName, _
                               pMName, _
                               pSalutation, _
                               pSuffix, _
                               pCompany, _
                               pParent, _
                               pParentId, _
                               pPhone, _
                               pPhoneAlt, _
                               pPhoneMobile, _
                               pFax, _
                               pBAddrAR, _
                               pSAddrAR, _
                               pEmail, _
                               pWeb, _
                               pActive, _
                               pContact, _
                               pContactAlt, _
                               pTaxCode, _
                               pTaxCodeId, _
                               pIsTaxableStr, _
                               pNotes, _
                               pIsJob, _
                               pBillWithParent, _
                               pPaymentMethod, _
                               pPaymentMethodId, _
                               pTerms, _
                               pTermsId, _
                               pDeliveryMethod, _
                               pResaleNum, _
                               pAccntNo, _
                               True, _
                               pRep, _
                               "", "", "", _
                               pOutReason)

            ' The returned customer is copied to the shared QBAPIV3Cl.CustomerRet as well as being
            ' handed back through pOutRetObj.
            QBAPIV3Cl.CustomerRet = pOutRetObj

        End If
' Common exit: logs the result and reason, then returns the function value, which is False unless
' the update call set it.
L0:
        Dim wkMsg As String
        wkMsg = "Customer Mod Sub Exit " & CustomerModSub & " " & pOutReason
        CommonStubNew.fnDebug(wkMsg, 5, False, True, True, False, False)
        Return CustomerModSub
L1:
        ' The error number, description and message are kept in the shared CommonStubNew fields
        ' before reporting.
        CommonStubNew.Ern = Err.Number : CommonStubNew.Erd = Err.Description : CommonStubNew.Msg = "Customer Mod Sub  Err=" & CommonStubNew.Ern & " " & CommonStubNew.Erd
        ' In testing the debugger stops so L can be set: 0 retries the failing statement, 1
        ' returns False at once without the exit log, and 2 skips the statement.
        If MyTesting Then
            CommonStubNew.L = 0
            Stop
            Select Case CommonStubNew.L
                Case 0 : Resume
                Case 1 : Return False
                Case 2 : Resume Next
            End Select
        End If
        CommonStubNew.Msg = "Unable to complete Customer Mod " & vbCrLf & CommonStubNew.Msg
        pOutReason = CommonStubNew.Msg
        pOutReason = CommonStubNew.Msg
        ' The error is shown with Yes, No and Cancel choices, and the answer is read back from
        ' RetB.
        CommonStubNew.DoErrorsNoReturnStd(CommonStubNew.Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
        If CommonStubNew.RetB = MsgBoxResult.Cancel Then
            ' User aborted process.
            CommonStubNew.formMainlblMsgText = "Operation aborted (CMD38)"
        End If
        ' Resume L0 clears the error state and leaves through the normal exit. An error before the
        ' update call therefore gives False, while one after it keeps the value already assigned.
        Resume L0
    End Function


    '------------------------------------------------------------------------------------------------------------+
    Public Function SalesReceiptLineAddSub( _
                                ByRef pName As String, _
                                ByRef pLineAR As List(Of Line), _
                                Optional ByVal pDate As String = "", _
                                Optional ByVal pRefno As String = "", _
                                Optional ByVal pMemo As String = "", _
                                Optional ByVal pItem As String = "", _
                                Optional ByVal pQty As String = "", _
                                Optional ByVal pPrice As String = "", _
                                Optional ByVal pAmt As String = "", _
                                Optional ByVal pDesc As String = "", _
                                Optional ByVal pDoTax As Boolean = True, _
                                Optional ByVal pPending As String = "", _
                                Optional ByRef pShipMethod As String = "", _
                                Optional ByVal pTemplate As String = "", _
                                Optional ByRef pTemplateListId As String = "", _
                                Optional ByVal pRep As String = "", _
                                Optional ByVal pClass As String = "", _
                                Optional ByRef pClassListID As String = "", _
                                Optional ByVal pLineClass As String = "", _
                                Optional ByRef pLineClassListID As String = "", _
                                Optional ByVal pServiceDate As String = "", _
                                Optional ByVal pGroup As Object = False, _
                                Optional ByRef pOutInListID As String = "", _
                                Optional ByVal pCFAR As Object = Nothing, _
                                Optional ByRef pOutInItemListID As String = "", _
                                Optional ByVal pTaxCode As String = "", _
                                Optional ByRef pOutInTaxCodeId As String = "", _
                                Optional ByVal pTaxableStr As String = "", _
                                Optional ByVal pSetToPrint As Boolean = False, _
                                Optional ByVal pPrintStatus As String = "", _
                                Optional ByVal pSetToEmail As Boolean = False, _
                                Optional ByVal pEmailStatus As String = "", _
                                Optional ByVal pInventorySite As String = "", _
                                Optional ByVal pTerms As String = "", _
                                Optional ByVal pAllowBlankRefNO As Boolean = False, _
                                Optional ByVal pPoNum As String = "", _
                                Optional ByVal pAccntRec As String = "", _
                                Optional ByRef pOutInAccntRecId As String = "", _
                                Optional ByVal pDepartment As String = "", _
                                Optional ByVal pDepartmentId As String = "", _
                                Optional ByVal pPaymentMethod As String = "", _
                                Optional ByRef pOutInPaymentMethodId As String = "", _
                                Optional ByVal pUOM As String = "", _
                                Optional ByVal pAllowDupDocNum As Boolean = False, _
                                Optional ByVal pIncludeQueryParam As List(Of String) = Nothing, _
                                Optional ByRef pOutReason As String = "") As Boolean
        ' retval holds the result and stays False unless the line builder succeeds, so each jump
        ' to L4 from the tax code or header checks returns False.
        Dim retval As Boolean = False
        Dim tkInt5 As Integer = 0, tkInt2 As Integer = 0
        Dim tkInt3 As Integer = 0, tkInt4 As Integer = 0
        Dim tkStr1 As String = ""

        Dim tkStr3, tkStr4, tkStr5 As String
        '------------------------------------------------------------------------------------------------------------+

        'Sales Receipt Add Sub
        'creates a new Sales Receipt and Instruction File for a specific Company
        'Localized References a specific company so that multicompany calls more than one.

        tkStr3 = "" : tkStr4 = "" : tkStr5 = ""

        ' Errors jump to L5.
        On Error GoTo L5
        Dim wkMsgT As String
        wkMsgT = "Sales Recipt Line Add Sub entered," & pName & "," & pDate
        CommonStubNew.fnDebug(wkMsgT, 5, False, True, True, False, False)


        'If no tax code name, then get it by id.
        If pTaxCode = "" AndAlso pOutInTaxCodeId = "" AndAlso pTaxableStr <> "" Then
            ' With no tax code name or id, a taxable flag whose first character is Y, T or 1 after
            ' upper-casing selects the default taxable code. For example "yes" and "1" select it,
            ' while "N" leaves pTaxCode empty.
            If pTaxableStr.ToUpper.StartsWith("Y") OrElse pTaxableStr.ToUpper.StartsWith("T") OrElse pTaxableStr.ToUpper.StartsWith("1") Then
                pTaxCode = QBAPIV3Cl.TaxCodeTaxDefault
            End If
        End If

        ' When an id is supplied and the line is taxable, the name is looked up by id and replaces
        ' any pTaxCode passed in. The first check needs an empty id and this one a non-empty id,
        ' so at most one of the two blocks changes pTaxCode.
        If pOutInTaxCodeId <> "" AndAlso pTaxableStr <> "" Then
            If pTaxableStr.ToUpper.StartsWith("Y") OrElse pTaxableStr.ToUpper.StartsWith("T") OrElse pTaxableStr.ToUpper.StartsWith("1") Then
                ' Get tax code name from Id. This is required for sub.
                tkInt2 = QBAPIV3Cl.GetTaxCodeNdx("", False, pOutInTaxCodeId, "")
                ' A negative index means the id was not found. The call then ends False with a
                ' reason, and no header or line is created.
                If tkInt2 < 0 Then
                    pOutReason = "Tax Code Id not found " & pOutInTaxCodeId & " " & pName
                    GoTo L4
                End If
                pTaxCode = QBAPIV3Cl.TaxCodeAR(tkInt2)  ' Sub will not complete without name.

            End If
        End If


        ' In "L" mode no header is created and only the line is added. In any other mode
        ' SalesReceiptAddSub builds the receipt header first, and its failure skips the line and
        ' returns False.
        If Doing <> "L" Then

            ' Header values are passed positionally, with empty strings, Nothing, 0D and fixed
            ' Booleans in the positions this call does not fill. The order must match
            ' SalesReceiptAddSub's declaration exactly.
            If Not SalesReceiptAddSub(pName, pDate, "", Nothing, Nothing, _
                             pPending, _
                             pOutInListID, _
                             pTemplate, "", _
                             "", _
                             pPaymentMethod, _
                             pOutInPaymentMethodId, _
                             pRep, _
                             pClass, _
                             pClassListID, _
                             "", "", "", "", "", _
                             "", _
                             pRefno, _
                             Nothing, _
                             False, _
                             True, _
                             "", _
                             "", _
                             pDepartment, _
                             pDepartmentId, _
                             "", _
                             "", _
                             pShipMethod, _
                             "", _
                             "", _
                             "", _
                             "", _
                             "", _
                             0D, _
                             "", _
                             Nothing, _
                             "", _
                             "", _
                             pAccntRec, _
                             pOutInAccntRecId, _
                             pAllowDupDocNum, _
                             pIncludeQueryParam, "", "", _
                             pOutReason) Then GoTo L4

        End If

        '-----now add line

        wkMsgT = "Sales Recipt Line Add Sub  2 entered," & pName & "," & pDate
        CommonStubNew.fnDebug(wkMsgT, 5, False, True, True, False, False)

        ' A new shared orSalesReceiptLineAdd object is created on each call, before the line
        ' values are handed to QBAPIAddSalesLine.
        orSalesReceiptLineAdd = New Intuit.Ipp.Data.Line

        ' Unlike the credit memo line add, this call passes the amount, the item list id, and the
        ' line-level class with its id. Its Boolean result becomes retval.
        retval = QBAPIV3Cl.QBAPIAddSalesLine(ORItemRet, pLineAR, pItem, pOutInItemListID, _
       pDesc, pPrice, pQty, pAmt, Nothing, pTaxCode, pOutInTaxCodeId, "", _
       pServiceDate, pLineClass, pLineClassListID, Nothing, Nothing, Nothing, Nothing, False, pOutReason)
' Common exit for success, header failure and tax code failure: logs the result and reason and
' returns retval.
L4:
        'append the transaction
        'close the bill request
        wkMsgT = "Sales Receipt Line Add Sub Exit " & retval & " " & pOutReason
        CommonStubNew.fnDebug(wkMsgT, 5, False, True, True, False, False)
        Return retval

L5:
        CommonStubNew.Ern = Err.Number : CommonStubNew.Erd = Err.Description
        ' The message includes the shared WhereAt marker to show the last step that was recorded.
        CommonStubNew.Msg = "Sales Receipt Line Add Sub err=" & CommonStubNew.Ern & " " & CommonStubNew.Erd & " " & CommonStubNew.WhereAt
        ' qbErrNotInVer is logged and passed over, and execution continues after the failing
        ' statement.
        If CommonStubNew.Ern = qbErrNotInVer Then
            wkMsgT = CommonStubNew.Msg & " resume next"
            CommonStubNew.fnDebug(wkMsgT, 5, False, True, True, False, False)
            Resume Next
        End If
        ' In testing the debugger stops and Resume retries the failing statement.
        If MyTesting Then Stop : Resume
        CommonStubNew.Msg = "Unable to complete Customer Add  " & vbCrLf & CommonStubNew.Msg
        pOutReason = CommonStubNew.Msg
        ' The error is reported with Yes, No and Cancel choices; Cancel only changes the main
        ' status text.
        CommonStubNew.DoErrorsNoReturnStd(CommonStubNew.Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
        ' After reporting, control reaches End Function without a Resume. The function returns
        ' False because its name was never assigned, and the exit log at L4 is not written.
        If CommonStubNew.RetB = MsgBoxResult.Cancel Then
            ' User aborted process.
            CommonStubNew.formMainlblMsgText = "Operation aborted (CAAA38)"
        End If

    End Function

#End Region

End Class
