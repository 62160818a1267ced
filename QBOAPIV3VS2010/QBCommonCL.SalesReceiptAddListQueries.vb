' Adds a sales receipt and answers queries for payment methods, ship methods, sales reps,
' departments and classes. Each entry point opens the connection with QBOpen and logs through
' fnDebug. Failures are reported through pOutReason and the shared Ern, Erd and Msg fields. The
' receipt add resolves print and e-mail status, then hands everything to
' QBAPIV3Cl.QBAPICommonSalesAddSub. The department and class queries either look up one record by
' name or ListID or, when both are empty, refill a caller's Collection and parallel name arrays
' with the full list.
Option Strict Off
Option Explicit On

Imports System
Imports System.Collections.Generic
Imports System.Linq
Imports System.Collections.ObjectModel
Imports System.Web
Imports System.Web.UI.WebControls

Imports DevDefined
Imports DevDefined.OAuth
Imports DevDefined.OAuth.Provider
Imports DevDefined.OAuth.Storage
Imports DevDefined.OAuth.Storage.Basic
Imports DevDefined.OAuth.Utility
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Utility
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Services
Imports Intuit.Ipp.LinqExtender

Partial Public Class QBCommonCL





#Region "API AddSub Subsr"

    ''' <summary>
    ''' The result is QBAPICommonSalesAddSub's return value. pOutAddObj and the ByRef ID arguments
    ''' carry back what that call fills in.
    ''' </summary>
    Public Function SalesReceiptAddSub(Optional ByVal pName As String = "",
Optional ByVal pDate As String = "",
Optional ByVal pMemo As String = "",
Optional ByVal pBAddrAR() As String = Nothing,
Optional ByVal pSAddrAR() As String = Nothing,
Optional ByVal pPending As String = "",
Optional ByRef pOutInListID As String = "",
Optional ByVal pTemplate As String = "",
Optional ByRef pTemplateListid As String = "",
Optional ByVal pPayMeth As String = "",
Optional ByVal pPaymentMethod As String = Nothing,
Optional ByVal pOutInPaymentMethodId As String = Nothing,
Optional ByVal pRep As String = "",
Optional ByVal pClass As String = "",
Optional ByRef pClassListID As String = "",
Optional ByVal pCCName As String = "",
Optional ByVal pCC As String = "",
Optional ByVal pCCaddr As String = "",
Optional ByVal pCCPostalCode As String = "",
Optional ByVal pCCMM As String = "",
Optional ByRef pCCyyyy As String = "",
Optional ByVal pRefNo As String = "",
Optional ByVal pCFAR() As String = Nothing,
Optional ByVal pSetToPrint As Boolean = False,
Optional ByVal pSetToEmail As Boolean = True,
Optional ByVal pPrintStatus As String = "",
Optional ByVal pEmailStatus As String = "",
Optional ByVal pDepartment As String = "",
Optional ByRef pDepartmentId As String = "",
Optional ByVal pCustomerMsg As String = "",
Optional ByVal pEmail As String = "",
Optional ByVal pShipMethod As String = "",
Optional ByVal pShipDate As String = "",
Optional ByRef pOutInShipDateId As String = "",
Optional ByVal pTaxCode As String = "",
Optional ByVal pTaxCodeId As String = "",
Optional ByVal pTaxItem As String = "",
Optional ByVal pTaxAmt As Decimal = 0,
Optional ByVal pTaxIncludedStr As String = "",
Optional ByRef pOutAddObj As Intuit.Ipp.Data.SalesReceipt = Nothing,
Optional ByVal pAccntDepositTo As String = "",
Optional ByVal pOutInAccntDepositToId As String = "",
Optional ByVal pAccntRec As String = "",
Optional ByRef pOutInAccntRecId As String = "",
Optional ByVal pAllowDupDocNum As Boolean = False,
Optional ByVal pIncludeQueryParam As List(Of String) = Nothing,
Optional ByVal pPONum As String = "",
Optional ByVal pTrackingNum As String = "",
Optional ByRef pOutReason As String = "") As Boolean

        Dim retval As Boolean
        Dim cnt As Integer = 0

        On Error GoTo L1

        Dim retobj As Object

        Dim lPrintStatus As String
        Dim lEmailStatus As String

        pOutReason = ""
        ' Replaced on entry so the caller never sees an object from an earlier call, even if this
        ' one fails.
        pOutAddObj = New Intuit.Ipp.Data.SalesReceipt 'clear here, when function entered, so one can check against function return value
        fnDebug("Sales Receipt Add Sub Entered" & pName, 5, False, True, True, False, False)

        Doing = "L"

        retobj = pPending

        Call QBOpen("", True, False, "", False, True, "XML", "") 'dont bother returning errinfo
        lPrintStatus = ""
        lEmailStatus = ""
        ' An explicit status string beats the flags: with pPrintStatus empty and pSetToPrint True,
        ' the status is "NeedToPrint". pSetToEmail defaults to True, so e-mail status is
        ' "NeedToSend" unless the caller passes False or its own string.
        If pPrintStatus <> "" Then
            lPrintStatus = pPrintStatus
        ElseIf pSetToPrint Then
            lPrintStatus = "NeedToPrint"
        End If
        If pEmailStatus <> "" Then
            lEmailStatus = pEmailStatus
        ElseIf pSetToEmail = True Then
            lEmailStatus = "NeedToSend"
        End If

        ' Actually now adding new sales rec in QB!
        SalesReceiptAdd = New Intuit.Ipp.Data.SalesReceipt
        ' SalesReceiptAdd and TrnsAddObj are shared fields pointing at the same new receipt, so
        ' code that reads TrnsAddObj sees this transaction.
        TrnsAddObj = SalesReceiptAdd

        ' The first argument selects the transaction type. The literal True, False, Nothing and ""
        ' arguments fix options this receipt path does not expose.
        retval = QBAPIV3Cl.QBAPICommonSalesAddSub("SalesReceipt",
                                                 pOutAddObj,
                                                 pOutInListID,
                                                 pName, pDate, pRefNo, False, pMemo, pCustomerMsg, pBAddrAR, pSAddrAR,
                                                 pClass, pClassListID,
                                                 pPaymentMethod, pOutInPaymentMethodId, Nothing,
                                                 pShipDate, pShipMethod, pOutInShipDateId, lPrintStatus, lEmailStatus,
                                                 pAccntRec, pOutInAccntRecId, pAccntDepositTo, pOutInAccntDepositToId,
                                                 False, pEmail, True,
                                                 pDepartment, pDepartmentId, True,
                                                 Nothing, Nothing,
                                                 pTaxCode, pTaxCodeId, pTaxAmt, False, pTaxIncludedStr,
                                                 False, True,
                                                 Nothing, Nothing, Nothing,
                                                 "", "",
                                                 Nothing,
                                                 False, pPONum, "", True,
                                                 Nothing,
                                                 "", "", "",
                                                 "", "",
                                                 pTrackingNum,
                                                 pAllowDupDocNum,
                                                 pIncludeQueryParam,
                                                 True, True, True, True,
                                                 Nothing,
                                                 pOutReason)

' Both the normal exit and the error path log the final result and reason here.
L0:
        fnDebug("Sales Receipt Add Sub Exit " & retval & " " & pOutReason, 5, False, True, True, False, False)

        Return retval

L1:
        Ern = Err.Number
        Erd = Err.Description

        Msg = "Sales Receipt Add Sub Err=" & Ern & " " & Erd
        ' In testing the debugger stops, then these two errors are skipped and any other error is
        ' retried.
        If MyTesting Then
            Stop
            If Ern = qbErrNotInVer Or Ern = 438 Then Resume Next
            Resume
        End If
        ' Outside testing these two errors are also skipped, so the add continues without the
        ' failing statement.
        If Ern = qbErrNotInVer Or Ern = 438 Then Resume Next

        ' The detailed text is replaced here, so pOutReason and the dialog carry a generic
        ' message, while Ern and Erd keep the number and text.
        Msg = "Error occured during a Sales Receipt Add "

        pOutReason = Msg
        pOutReason = Msg

        Call DoErrorsNoReturnStd(Msg, "CRITICAL", "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)

        ' Returns through L0 with retval as it stood, which is False if the add call had not
        ' returned.
        Resume L0

    End Function

#End Region

#Region "API QuerySub Subsr, ugly"



    ''' <summary>
    ''' Opens the connection and logs, then returns retval, which is never assigned, so the result
    ''' is False.
    ''' </summary>
    Public Function PaymentMethodQuerySub(Optional ByRef pName As String = "",
Optional ByRef pListID As String = "",
Optional ByRef pType As Object = "",
Optional ByRef pActive As Object = "",
Optional ByRef pOutReason As String = "") As Boolean

        On Error GoTo L0

        Dim retval As Boolean


        fnDebug("Payment Method Query sub entered ", 5, False, True, True, False, False)

        Call QBOpen("", True, False, "", False, True, "XML", "") 'dont bother returning errinfo

        Return retval

L0:
        Ern = Err.Number
        Erd = Err.Description

        Msg = "Payment Method Sub Err=" & Ern & " " & Erd

        If Ern = qbErrNotInVer Or Ern = 438 Then Resume Next
        If MyTesting Then
            Stop
            If Ern = qbErrNotInVer Or Ern = 438 Then Resume Next
            Resume
        End If
        If Ern = qbErrNotInVer OrElse Ern = 438 Then Resume Next

        pOutReason = Msg

        Call DoErrorsNoReturnStd(Msg, "CRITICAL", "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)

    End Function

    ''' <summary>
    ''' Ensures pAR is usable: a Nothing array becomes a one-element array, and the function returns
    ''' True. L0 is reached only from the handler, where retval is still False.
    ''' </summary>
    Public Function ShipMethodQuerySub(Optional ByVal pName As String = "",
       Optional ByVal pListID As String = "",
       Optional ByVal pActive As String = "",
        Optional ByRef pAR() As String = Nothing,
       Optional ByRef pOutReason As String = "") As Boolean

        Dim retval As Boolean
        Dim cnt As Short

        On Error GoTo L1

        pOutReason = ""

        fnDebug("Ship Method Query Sub Entered " & pName & ", " & pListID, 5, False, True, True, False, False)

        If pAR Is Nothing Then
            ReDim pAR(0)
        End If
        Return True

L0:

        fnDebug("Ship Method Query Sub Exit " & retval & " " & pOutReason & " Cnt=" & cnt, 5, False, True, True, False, False)

        Return retval

L1:
        Ern = Err.Number
        Erd = Err.Description

        Msg = "Ship Method Query Sub Err=" & Ern & " " & Erd
        If Ern = qbErrNotInVer Or Ern = 438 Then Resume Next
        If MyTesting Then
            Stop
            If Ern = qbErrNotInVer Or Ern = 438 Then Resume Next
            Resume
        End If
        If Ern = qbErrNotInVer Or Ern = 438 Then Resume Next

        pOutReason = Msg

        Call DoErrorsNoReturnStd(Msg, "CRITICAL", "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)

        Resume L0

    End Function

    ''' <summary>
    ''' Logs the call and returns True.
    ''' </summary>
    Public Function SalesRepQuerySub(Optional ByRef pName As String = "",
Optional ByRef pListID As String = "",
Optional ByRef pActive As Object = "",
Optional ByRef pOutReason As String = "") As Boolean


        fnDebug("Sales Rep Query Sub Entered " & pName & ", " & pListID, 5, False, True, True, False, False)

        Return True

    End Function

    ''' <summary>
    ''' With pName or pListID set, returns True only when the lookup yields at least one department,
    ''' with the match in the out parameters. With both empty, it refills pCol with every
    ''' department, fills pNameAR and pFNAR at matching indexes, and returns True when pCol ends up
    ''' non-empty. All out parameters are reset first so no stale value survives the call.
    ''' </summary>
    Public Function DepartmentQuerySub(Optional ByRef pCol As Microsoft.VisualBasic.Collection = Nothing,
Optional ByRef pName As String = "", Optional ByVal pListID As String = "", Optional ByVal pActive As String = "",
Optional ByRef pOutAR() As String = Nothing,
Optional ByRef pOutRetObj As Intuit.Ipp.Data.Department = Nothing,
Optional ByRef pOutListID As String = Nothing,
Optional ByRef pOutEditSequence As String = "",
Optional ByRef pOutListOf As List(Of Intuit.Ipp.Data.Department) = Nothing,
Optional ByRef pFNAR() As String = Nothing,
Optional ByRef pNameAR() As String = Nothing,
Optional ByRef pOutReason As String = "") As Boolean

        Dim retval As Boolean
        Dim cnt As Integer
        Dim col2Cnt As Integer
        Dim rec As Intuit.Ipp.Data.Department
        Dim StrTemp As String

        On Error GoTo L1

        pOutReason = ""
        pOutAR = Nothing
        pOutListID = ""
        pOutListOf = Nothing
        pOutRetObj = Nothing
        pOutEditSequence = ""

        fnDebug("Department Query Sub Entered " & pName & "/" & pListID, 5, False, True, True, False, False)

        Call QBOpen("", True, False, "", False, True, "XML", "") 'dont bother returning errinfo

        ' Only a full listing clears the collection; a lookup leaves the caller's collection
        ' unchanged.
        If pName = "" AndAlso pListID = "" Then
            Call CollectionClear(pCol)
        End If

        pOutListOf = QBAPIV3Cl.QBAPIDepartmentQuerySub(pName, pListID, pOutListID, pOutEditSequence, pOutRetObj, pOutReason)

        'check if coll necessary OR return list of

        If pName = "" AndAlso pListID = "" Then
            ' Arrays are sized to the result count, so 3 departments give indexes 0 to 2, and an
            ' empty result gives ReDim(-1), an array with no elements.
            ReDim pFNAR(pOutListOf.Count - 1)
            ReDim pNameAR(pOutListOf.Count - 1)

            cnt = 0

            ' pCol must already exist. Each record's Name and FullyQualifiedName go to the same
            ' index cnt in the two arrays.
            For Each rec In pOutListOf
                pCol.Add(rec)
                pNameAR(cnt) = rec.Name
                pFNAR(cnt) = rec.FullyQualifiedName


                cnt = cnt + 1
            Next

        End If

        ' The integers 0 and 1 assigned below convert to False and True.
        If pName <> "" OrElse pListID <> "" Then
            retval = (pOutListOf IsNot Nothing AndAlso pOutListOf.Count > 0)
        ElseIf pCol Is Nothing Then
            retval = 0
        Else
            If pCol.Count <= 0 Then
                retval = 0
            Else
                retval = 1
            End If

        End If
L0:
        ' Errors are ignored from here on, so if pCol is Nothing its Count fails and col2Cnt keeps
        ' -3, marking the log line.
        On Error Resume Next
        col2Cnt = -3
        col2Cnt = pCol.Count
        StrTemp = ""

        fnDebug("Department Query Sub Exit " & retval & " " & pOutReason & " Count=" & cnt & " col cnt=" & col2Cnt, 5, False, True, True, False, False)

        Return retval

L1:
        Ern = Err.Number
        Erd = Err.Description
        ' WhereAt locates the failure. This handler shows no dialog and only logs.
        pOutReason = "Department Query Sub Err=" & Ern & " " & Erd & " " & WhereAt

        If MyTesting Then
            Stop
            Resume
        End If


        fnDebug(pOutReason, 5, False, True, True, False, False)

        ' Resumes at L0, returning retval as it was when the error occurred.
        Resume L0

    End Function

    ''' <summary>
    ''' Follows the same flow as DepartmentQuerySub but for classes: either a lookup by name or
    ''' ListID, or a full listing into pCol, pNameAR and pFNAR.
    ''' </summary>
    Public Function ClassQuerySub(Optional ByRef pCol As Microsoft.VisualBasic.Collection = Nothing,
Optional ByRef pName As String = "", Optional ByVal pListID As String = "", Optional ByVal pParent As String = "", Optional ByVal pActive As String = "",
Optional ByRef pOutAR() As String = Nothing,
Optional ByRef pOutRetObj As Intuit.Ipp.Data.[Class] = Nothing,
Optional ByRef pOutListID As String = Nothing,
Optional ByRef pOutEditSequence As String = "",
Optional ByRef pOutListOf As List(Of Intuit.Ipp.Data.[Class]) = Nothing,
Optional ByRef pFNAR() As String = Nothing,
Optional ByRef pNameAR() As String = Nothing,
Optional ByRef pOutReason As String = "") As Boolean

        Dim retval As Boolean
        Dim cnt As Integer
        Dim col2Cnt As Integer
        Dim rec As Intuit.Ipp.Data.[Class]
        Dim StrTemp As String

        On Error GoTo L1

        pOutReason = ""
        pOutAR = Nothing
        pOutListID = ""
        pOutListOf = Nothing
        pOutRetObj = Nothing
        pOutEditSequence = ""

        fnDebug("Class Query Sub Entered " & pName & "/" & pListID, 5, False, True, True, False, False)

        Call QBOpen("", True, False, "", False, True, "XML", "") 'dont bother returning errinfo

        If pName = "" AndAlso pListID = "" Then
            Call CollectionClear(pCol)
        End If

        ' Argument order differs from the department query: the edit sequence comes before the
        ' returned object and ListID.
        pOutListOf = QBAPIV3Cl.QBAPIClassQuerySub(pName, pListID, pOutEditSequence, "", Nothing, pOutRetObj, pOutListID, pOutReason)

        'check if coll necessary OR return list of

        If pName = "" AndAlso pListID = "" Then
            ReDim pFNAR(pOutListOf.Count - 1)
            ReDim pNameAR(pOutListOf.Count - 1)

            cnt = 0

            For Each rec In pOutListOf
                pCol.Add(rec)
                pNameAR(cnt) = rec.Name
                pFNAR(cnt) = rec.FullyQualifiedName


                cnt = cnt + 1
            Next

        End If

        If pName <> "" OrElse pListID <> "" Then
            retval = (pOutListOf IsNot Nothing AndAlso pOutListOf.Count > 0)
        ElseIf pCol Is Nothing Then
            retval = 0
        Else
            If pCol.Count <= 0 Then
                retval = 0
            Else
                retval = 1
            End If

        End If
L0:
        On Error Resume Next
        col2Cnt = -3
        ' As in the department query, col2Cnt stays -3 when pCol is Nothing.
        col2Cnt = pCol.Count
        StrTemp = ""


        fnDebug("Class Query Sub Exit " & retval & " " & pOutReason & " Count=" & cnt & " col cnt=" & col2Cnt, 5, False, True, True, False, False)


        Return retval
L1:
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "Class Query Sub Err=" & Ern & " " & Erd & " " & WhereAt

        If MyTesting Then
            Stop
            Resume
        End If



        fnDebug(pOutReason, 5, False, True, True, False, False)

        ' Returns retval as it stood when the error occurred.
        Resume L0

    End Function

#End Region


End Class
