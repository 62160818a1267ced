' Builds one deposit line and appends it to the caller's line list. Before filling the line it
' resolves the account, class and payment method from a name or an ID through the shared lookup
' helpers. The line needs either an account or a linked transaction object: with a link it carries
' a LinkedTxn, and without one it carries a DepositLineDetail. A supplied ByRef ID skips its
' lookup, and an empty one is filled from the lookup, so callers adding several lines can reuse
' the IDs. Failures come back as False with the cause in pOutReason.
Option Strict Off
Option Explicit On

Imports System.Security.Cryptography.X509Certificates
Imports System.Web

Imports Intuit.Ipp.Core
Imports Intuit.Ipp.LinqExtender
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Security

Imports DevDefined.OAuth.Logging
Imports DevDefined.OAuth.Framework
Imports QBOAPIV3VS2010.IppExtensions

Partial Public Class QBAPIV3Cl

#Region "Deposit REports"


    ''' <summary>
    ''' Returns True only once the line has been added. When lineAR is Nothing a new list is
    ''' created, and the caller's variable receives it through ByRef.
    ''' </summary>
    Public Shared Function QBAPIDepositLineAddSub(ByRef pDeposit As Intuit.Ipp.Data.Deposit, ByRef lineAR As List(Of Intuit.Ipp.Data.Line), ByVal pAmtDec As Decimal, Optional ByVal pAccount As String = "", Optional ByRef pOutInAccountID As String = Nothing, Optional ByVal pEntity As String = "", _
    Optional ByVal pMemo As String = Nothing, _
        Optional ByVal pCheckNo As String = Nothing, Optional ByVal pClass As String = "", _
        Optional ByRef pOutInClassId As String = "", Optional ByVal pPaymentMethod As String = "", Optional ByRef pOutInPaymentMethodId As String = "", Optional ByRef pLinkedLstTrns As Object = Nothing, Optional ByRef pLinkedLstTrnsListOf As List(Of Object) = Nothing, Optional ByRef pOutReason As String = "") As Boolean

        Dim outClass As Integer = 0
        Dim myLineObj As Intuit.Ipp.Data.Line
        Dim myLinkedObj As Intuit.Ipp.Data.LinkedTxn
        Dim myLineNum As Integer
        Dim myRetJson As String = ""
        Dim lineDetail As Intuit.Ipp.Data.DepositLineDetail
        Dim myRetXML As String = ""
        Dim ret As Boolean = False
        Dim theRealm As String = ""
        Dim theAccessToken As String = ""
        Dim theAccessSecret As String = ""
        Dim theAppToken As String = ""
        Dim theSecret As String = ""
        Dim service As Intuit.Ipp.DataService.DataService = Nothing
        Dim context As ServiceContext = Nothing
        Dim myAccountListLst As List(Of Intuit.Ipp.Data.IntuitEntity)
        Dim myRateList As List(Of Intuit.Ipp.Data.IntuitEntity)
        Dim myTaxCodeList As List(Of Intuit.Ipp.Data.IntuitEntity)
        ' Any runtime error jumps to Err_, which logs it and returns through Exit_.
        On Error GoTo Err_

        pOutReason = ""
        CommonStubNew.fnDebug("AB API Deposit Line Add Sub Entered amt=" & pAmtDec & " Accnt=" & pAccount & "/" & pOutInAccountID, 5, False, True, True, False, False)

        If lineAR Is Nothing Then
            lineAR = New List(Of Intuit.Ipp.Data.Line)
        End If

        ' The caller must give at least one of an account name, an account ID or a linked
        ' transaction; otherwise the function returns False with a reason.
        If pAccount = "" And pOutInAccountID = "" And pLinkedLstTrns Is Nothing Then
            pOutReason = "Account not specified "
            GoTo Exit_
        End If

        ' The housekeeper is called only when no shared context exists. If it fails, the function
        ' returns False at once, without the exit debug line.
        If theContext Is Nothing Then
            If QBAPIHouseKeeper(theRealm, theAccessToken, theAccessSecret, theAppToken, theSecret, context, service, False, Nothing, pOutReason) = False Then
                pOutReason = "abapi House Keeper Failed " & pOutReason
                Return False
            End If
        End If

        myLineObj = New Intuit.Ipp.Data.Line
        lineDetail = New Intuit.Ipp.Data.DepositLineDetail
        ' -3 means no account lookup has run; the lookups below return a negative index when
        ' nothing is found.
        myLineNum = -3

        If pAccount <> "" Or pOutInAccountID <> "" Then

            If pOutInAccountID = "" Then 'find it
                ' The name lookup writes the found ID back into pOutInAccountID, and that ID later
                ' becomes the AccountRef value.
                myLineNum = GetAccountNdx(pAccount, False, "", True, "", -3, False, 0, True, pOutInAccountID, "", Nothing, "true", pOutReason)
                If myLineNum < 0 Then
                    pOutReason = "Deposit line account not found " & pAccount & " " & pOutReason
                    GoTo Exit_
                End If
            Else
                ' The ID lookup fills AccountRet, whose full name then replaces pAccount. Because
                ' pAccount is ByVal, this changes only the local copy, so the reference carries
                ' both a name and an ID.
                myLineNum = GetAccountNdx("", False, pOutInAccountID, True, "", -3, False, 0, True, "", "", AccountRet, "true", pOutReason)
                If myLineNum < 0 Then
                    pOutReason = "Deposit line account not found from ID " & pAccount & " " & pOutReason
                    GoTo Exit_
                End If

                pAccount = AccountRet.FullyQualifiedName
            End If

            ' When the lookup left AccountRet unset, it is taken from AccountCollection at
            ' myLineNum + 1, but only if that index is in range; for example, myLineNum 4 needs a
            ' Count of at least 6.
            If AccountRet Is Nothing Then
                If myLineNum + 1 < AccountCollection.Count Then
                    AccountRet = DirectCast(AccountCollection.Item(myLineNum + 1), Intuit.Ipp.Data.Account) 'did set accounts or cclosed it
                End If
            End If
        End If

        If Not AccountRet Is Nothing Then
            If AccountRet.AccountSubType = "UndepositedFunds" Then 'its a credit APcredit

            End If
        End If

        If pLinkedLstTrns IsNot Nothing Then
            myLinkedObj = New Intuit.Ipp.Data.LinkedTxn
            ' TxnType is the text after the last dot of the object's ToString, so
            ' "Intuit.Ipp.Data.Invoice" gives "Invoice". The late-bound .id read on the next line
            ' relies on Option Strict Off.
            myLinkedObj.TxnType = Split(pLinkedLstTrns.ToString, ".").Last
            myLinkedObj.TxnId = pLinkedLstTrns.id
            myLinkedObj.TxnLineId = "0"
            Dim myLineLst As Intuit.Ipp.Data.LinkedTxn()
            ' The array's upper bound comes from a ProductCommonHdr value; only element 0 is set.
            ReDim myLineLst(ProductCommonHdr.pgmFAddToEachPrice10)
            myLineObj.LinkedTxn = myLineLst
            myLineObj.LinkedTxn(0) = myLinkedObj
        End If

        ' Amount stays unspecified only for a linked line with a zero amount; an unlinked line
        ' with 0 still sends Amount 0.
        If pAmtDec <> 0 Or pLinkedLstTrns Is Nothing Then
            myLineObj.Amount = pAmtDec
            myLineObj.AmountSpecified = True
        End If

        ' AccountRef is always built, but it reaches the request only through lineDetail, which is
        ' attached to unlinked lines alone.
        lineDetail.AccountRef = New Intuit.Ipp.Data.ReferenceType With {.name = pAccount, .Value = pOutInAccountID}

        lineDetail.CheckNum = pCheckNo
        If pClass <> "" Or pOutInClassId <> "" Then
            If pOutInClassId = "" Then
                ' The class ID comes from ClassIDAR at the index that GetClassNdx returns. An
                ' unknown class stops the add with False.
                outClass = GetClassNdx(pClass, "", pOutReason)
                If outClass > -1 Then
                    pOutInClassId = ClassIDAR(outClass)
                Else
                    pOutReason = "Class not found " & pClass & " " & pOutReason
                    GoTo Exit_
                End If
            End If

            lineDetail.ClassRef = New Intuit.Ipp.Data.ReferenceType With {.name = pClass, .Value = pOutInClassId}
        End If

        If pEntity <> "" Then
            'typicall a customer an invoice is posted BillLoc is set
            '      otherwise if rel to a //Â,map.o  use spMapTrnsRelLine="@ExpenseLineDetail.CustomerRef =:1687"   
        End If

        If pPaymentMethod <> "" Or pOutInPaymentMethodId <> "" Then
            If pOutInPaymentMethodId = "" Then
                ' outClass is reused for the payment method index. On a miss, the service is
                ' queried by name and the first match's ID is taken.
                outClass = GetPaymentMethodNdx(pPaymentMethod, pOutReason)
                If outClass > -1 Then
                    pOutInPaymentMethodId = PaymentMethodIDAR(outClass)
                Else
                    Dim myPaymentMethodRetLst As List(Of Intuit.Ipp.Data.PaymentMethod) = QBAPIPaymentMethodQuery(pPaymentMethod, Nothing, Nothing, pOutReason)
                    If Not myPaymentMethodRetLst Is Nothing AndAlso myPaymentMethodRetLst.Count > 0 Then
                        pOutInPaymentMethodId = myPaymentMethodRetLst.Item(0).Id
                    Else
                        pOutReason = "PaymentMethod not found " & pPaymentMethod & " " & pOutReason
                        GoTo Exit_
                    End If
                End If
            End If

            lineDetail.PaymentMethodRef = New Intuit.Ipp.Data.ReferenceType With {.name = pPaymentMethod, .Value = pOutInPaymentMethodId}
        End If

        'defaults to non-item
        If pLinkedLstTrns Is Nothing Then
            ' Only unlinked lines get a detail type and a detail object, so a linked line sends no
            ' account, class, check number or payment method.
            myLineObj.DetailType = LineDetailTypeEnum.DepositLineDetail
            myLineObj.DetailTypeSpecified = True

            myLineObj.AnyIntuitObject = lineDetail
        End If

        ' The line is appended only after every requested lookup has succeeded.
        lineAR.Add(myLineObj)
        ret = True

Exit_:
        CommonStubNew.fnDebug("AB API Deposit Line Add Sub Exit " & ret & " " & pOutReason, 5, False, True, True, False, False)
        Return ret
Err_:
        ' The error code and description are kept in CommonStubNew's shared fields, and pOutReason
        ' is built from them.
        CommonStubNew.Ern = Err.Number
        CommonStubNew.Erd = Err.Description
        pOutReason = "AB API Deposit Line Add Sub Err=" & CommonStubNew.Ern & " " & CommonStubNew.Erd & " " & CommonStubNew.WhereAt
        ' In testing, Stop breaks into the debugger, and L is then set by hand: 0 retries the
        ' failing line, 1 leaves the function, 2 continues at the next line.
        If MyTesting = True Then
            CommonStubNew.L = 0
            Stop
            If CommonStubNew.L = 0 Then Resume
            If CommonStubNew.L = 1 Then Exit Function
            If CommonStubNew.L = 2 Then
                Resume Next
            End If
        End If
        ' Outside testing, control resumes at Exit_, which logs the reason and returns ret.
        Resume Exit_
    End Function

#End Region
End Class
