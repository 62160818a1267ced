' Builds one sales line for a transaction and appends it to the caller's list. It derives a tax
' code, then creates an Intuit.Ipp.Data.Line with a SalesItemLineDetail and fills item, quantity,
' service date, price or rate, amount, description and class. The new line lives in shared
' CommonStubNew fields, so the custom-field step works on that same object. Tax detail is written
' onto the passed header object, so each call replaces the header's TxnTaxDetail. One handler
' skips statements that fail with qbErrNotInVer or 438 and reports every other error.
Imports DevDefined.OAuth
Imports System.reflection
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.LinqExtender
Imports System.Web
Imports System.Web.ApplicationServices
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.QueryFilter
Imports QBOAPIV3VS2010.QBAPIV3Cl


Partial Public Class QBCommonCL



    ''' <summary>
    ''' Returns True whenever the body completes, including the group path where nothing is
    ''' appended. After a reported error the result is never assigned, so it is False, and
    ''' pOutReason holds the message.
    ''' </summary>
    Public Function SalesCommonLineAddSub(ByVal pAddObj As Object, ByVal pName As String, _
        ByRef pLineAR As List(Of Intuit.Ipp.Data.Line), Optional ByVal pDate As String = "", _
        Optional ByVal pServiceDate As String = "", Optional ByVal pItem As String = "", Optional ByVal pQty As String = "", _
        Optional ByVal pPrice As String = "", Optional ByVal pAmt As String = "", _
        Optional ByVal pDesc As String = "", Optional ByVal pDoTax As Boolean = True, _
        Optional ByVal pPending As String = "", Optional ByVal pShipMethod As String = "", _
        Optional ByVal pTemplate As String = "", Optional ByVal pRep As String = "", _
        Optional ByVal pClass As String = "", Optional ByVal pClassListID As String = "", _
        Optional ByVal pLineClass As String = "", Optional ByVal pLineClassListID As String = "", _
        Optional ByVal pGroup As Boolean = False, Optional ByVal pPONum As String = "", _
        Optional ByVal pMemo As String = "", Optional ByVal pListID As String = "", _
        Optional ByVal pBlanksOK As Boolean = False, _
        Optional ByVal pRefNo As String = "", _
        Optional ByRef pCFAR As Object = Nothing, _
        Optional ByVal pItemListID As String = "", _
        Optional ByVal pTaxCode As String = "", _
        Optional ByVal pTaxableStr As String = "", _
    Optional ByVal pApplyToRefNo As String = "", _
    Optional ByVal pApplyToTxnID As String = "", _
        Optional ByVal pAllowBlankRefNO As Boolean = False, _
        Optional ByRef pOutReason As String = "") As Boolean
        '\\pLineClass = the class for the line item

        Dim lRetB As Boolean, lCount As Integer, lSCount As Integer, lTCount As Integer, ss As Integer
        Dim lItemNdx As Integer
        Dim lSDate As String
        Dim ltStr As String = ""
        Dim lPriceStr As String = ""
        Dim lAmountStr As String = ""

        Dim lFieldCode As String = ""
        Dim lFieldValue As String = ""

        lFieldCode = ""
        lFieldValue = ""

        lRetB = False
        On Error GoTo L4
        Dim lSaleItemLine As SalesItemLineDetail
        lSaleItemLine = New SalesItemLineDetail

        Dim lTDT As TxnTaxDetail


        Dim ltStr1 As String
        Dim ltStr3 As String
        CommonStubNew.fnDebug("SalesCommon Line Add Sub entered " & pName & "," & pServiceDate & "," & pItem, 5, False, True, True, False, False)

        ' A taxable flag only fills in a missing tax code. After upper-casing, "yes", "True" or
        ' "1" become TaxCodeTaxDefault, and an explicit pTaxCode always wins.
        If pTaxCode = "" AndAlso pTaxableStr <> "" Then
            If pTaxableStr.ToUpper.StartsWith("Y") OrElse _
                pTaxableStr.ToUpper.StartsWith("T") OrElse _
                pTaxableStr.ToUpper.StartsWith("1") Then
                pTaxCode = TaxCodeTaxDefault
            End If
        End If
        CommonStubNew.fnDebug("SalesCommon Line Add Sub  2 entered " & pName & "," & pDate & "," & pItem, 5, False, True, True, False, False)


        ' A fresh line is made on each call and then aliased into the group or detail slot, so
        ' both names refer to this object.
        CommonStubNew.orSalesCommonLineAdd = New Intuit.Ipp.Data.Line

        ' Group lines get only an item and a quantity. lRetB stays False, so no detail is attached
        ' and the line is not added to pLineAR.
        If pGroup Then
            CommonStubNew.SalesCommonLineGroupAdd = CommonStubNew.orSalesCommonLineAdd

            QBAPIV3Cl.QBSetValRN(lSaleItemLine.ItemRef, pItem, False, "")
            QBSetVal(lSaleItemLine.Qty, pQty, False, False, False, True, False, "")
            lSaleItemLine.QtySpecified = True

        Else
            CommonStubNew.SalesCommonLineAdd = CommonStubNew.orSalesCommonLineAdd

            If pItemListID <> "" Then
                lSaleItemLine.ItemRef.Value = pItemListID
            Else
                QBAPIV3Cl.QBSetValRN(lSaleItemLine.ItemRef, pItem, False, "")
            End If

            If pItem = "" Then
            Else
                ' With a known item index, quantity is set only when the item's type appears in
                ' aQB.SupQtyTypesAR. The scan stops at the first empty entry. Without an index,
                ' quantity is always set.
                If ThisItemNdx > -1 Then		'from findUseItem, itemThis.  or from sub findADDITEM

                    For lItemNdx = 0 To UBound(aQB.SupQtyTypesAR)
                        If Len(aQB.SupQtyTypesAR(lItemNdx)) = 0 Then Exit For

                        If QBAPIV3Cl.ItemXTypeAR(ThisItemNdx) = aQB.SupQtyTypesAR(lItemNdx) Then
                            QBSetVal(lSaleItemLine.Qty, pQty, False, False, False, True, False, "")
                            lSaleItemLine.QtySpecified = True
                            Exit For
                        End If

                    Next
                Else
                    QBSetVal(lSaleItemLine.Qty, pQty, False, False, False, True, False, "")
                    lSaleItemLine.QtySpecified = True
                End If

            End If


            ' Keeps only the date part. The text is cut before the first space, or before the
            ' first "T" if there is no space, then trimmed, so a trailing time never reaches
            ' ServiceDate.
            lSDate = pServiceDate
            ltCount = InStr(lSDate, " ")
            If ltCount = 0 Then ltCount = InStr(lSDate, "T")
            If ltCount > 0 Then
                lSDate = Left(lSDate, ltCount - 1)
                lSDate = Trim(lSDate)
            End If
            QBSetVal(lSaleItemLine.ServiceDate, lSDate, False, False, False, True, False, "")

            ' A trailing "%" marks a rate: "12.5%" stores 12.5 as RatePercent, while "12.5" stores
            ' 12.5 as UnitPrice. Empty text sets neither, and non-numeric text makes CDec raise
            ' into the handler.
            If Len(pPrice) = 0 Then
            ElseIf Right(pPrice, 1) <> "%" Then
                lSaleItemLine.AnyIntuitObject = CDec(pPrice)
                lSaleItemLine.ItemElementName = Intuit.Ipp.Data.ItemChoiceType.UnitPrice
            Else
                lSaleItemLine.ItemElementName = Intuit.Ipp.Data.ItemChoiceType.RatePercent
                lSaleItemLine.AnyIntuitObject = CDec(Replace(pPrice, "%", ""))
            End If

            ' Amount is set only for text without "%". Val reads the leading number, so "10.50
            ' USD" gives 10.5.
            If Len(pAmt) > 0 Then
                If Right(pAmt, 1) <> "%" Then
                    lPriceStr = Format(Val(pAmt), CurrencyPurchaseFormat)
                    QBSetVal(CommonStubNew.SalesCommonLineAdd.Amount, CDec(Val(pAmt)), False, False, False, True, False, "")

                End If
            End If

            QBSetVal(CommonStubNew.SalesCommonLineAdd.Description, pDesc, pBlanksOK, False, False, True, False, "")

            CheckClass(pLineClass, "")
            QBAPIV3Cl.QBSetValRN(lSaleItemLine.ClassRef, pLineClass, False, "")
            QBSetValRV(lSaleItemLine.ClassRef, pLineClassListID, False)

            ' DoingQBOE forces tax detail even when pDoTax is False. pAddObj is late bound, so the
            ' header must expose TxnTaxDetail.
            If (pDoTax = True) OrElse DoingQBOE Then
                lTDT = New Intuit.Ipp.Data.TxnTaxDetail
                pAddObj.TxnTaxDetail = lTDT
                lTDT.TxnTaxCodeRef = New Intuit.Ipp.Data.ReferenceType

                lTDT.TxnTaxCodeRef.name = pTaxCode
            End If
            lRetB = True
        End If   'end of detail part
        If bQBLineDEsNotSupported = False Then
            If Not IsNothing(pCFAR) Then
                QBCustomerFields.DEAddSub(CommonStubNew.SalesCommonLineAdd, pCFAR, "")
            End If
        End If
        If lRetB Then
            CommonStubNew.SalesCommonLineAdd.AnyIntuitObject = lSaleItemLine

            pLineAR.Add(CommonStubNew.SalesCommonLineAdd)

        End If


        Return True
L4:
        CommonStubNew.Ern = Err.Number
        CommonStubNew.Erd = Err.Description
        CommonStubNew.Msg = "SalesCommon Add Line Sub Err=" & CommonStubNew.Ern & " " & CommonStubNew.Erd
        ' These two errors are not fatal: Resume Next skips the failing statement and building
        ' continues.
        If (CommonStubNew.Ern = qbErrNotInVer Or CommonStubNew.Ern = 438) Then
            If MyTesting Then Stop

            Resume Next
        End If
        ' In testing, L is set in the debugger to choose the outcome: 0 retries, 1 returns False,
        ' 2 skips the statement.
        If MyTesting Then
            CommonStubNew.L = 0
            Stop
            If CommonStubNew.L = 0 Then Resume
            If CommonStubNew.L = 1 Then Return False
            If CommonStubNew.L = 2 Then Resume Next
        End If
        CommonStubNew.Msg = "Unable to complete SalesCommon Line Add " & vbCrLf & CommonStubNew.Msg
        pOutReason = CommonStubNew.Msg
        ' Cancel only sets the status text; the function then falls through to its end.
        CommonStubNew.DoErrorsNoReturnStd(CommonStubNew.Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
        If CommonStubNew.RetB = MsgBoxResult.Cancel Then
            CommonStubNew.formMainlblMsgText = "Operation aborted (ILA38)"
        End If

    End Function		'---------------SalesCommonLineAddSub

End Class
