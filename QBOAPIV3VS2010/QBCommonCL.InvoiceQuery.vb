' Finds invoices through QBAPIV3Cl.QBAPIInvoiceQuerySub, passing name, Id, reference, date,
' modified-time, paid-status and Id-list filters straight through. On a hit it optionally copies
' every invoice into the caller's Collection and returns the first one in pOutRetObj, with the
' full list in pOutInvoiceRetList. The outputs are reset before QBOpen and the query, so a miss or
' error leaves them empty apart from what the helper itself sets. The result is True only when the
' helper returned a non-empty list.
Option Strict Off
Option Explicit On
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Security

Imports DevDefined.OAuth
Imports DevDefined.OAuth.Framework
Imports DevDefined.OAuth.Storage.Basic
Imports DevDefined.OAuth.Consumer
Imports DevDefined.OAuth.Utility
Imports System.Xml
Imports System.Web
Imports System.Web.ApplicationServices
Imports System.Security.Principal
Partial Public Class QBCommonCL


    Public Function InvoiceQuerySub( _
    Optional ByVal pName As String = "", _
    Optional ByVal pRefNo As String = "", _
    Optional ByVal pGetLines As Boolean = True, _
    Optional ByVal pShipMeth As String = "", _
    Optional ByVal pTxnID As String = "", _
    Optional ByVal pGetLinked As Boolean = True, _
    Optional ByVal pFromTxnDate As String = "", _
    Optional ByVal pToTxnDate As String = "", _
    Optional ByVal pPending As String = "", _
    Optional ByVal pFromModDate As String = "", _
    Optional ByVal pFromModTime As String = "", _
    Optional ByVal pToModDate As String = "", _
    Optional ByVal pToModTime As String = "", _
    Optional ByRef pColLines As Collection = Nothing, _
    Optional ByVal pUseIteration As Boolean = True, _
    Optional ByVal pIterationMax As Integer = 500, _
    Optional ByRef pOutRetObj As Invoice = Nothing, _
    Optional ByVal pListID As String = "", _
    Optional ByVal pWithChildren As Boolean = False, _
    Optional ByVal pDoCollection As Boolean = False, _
    Optional ByRef pCol As Collection = Nothing, _
    Optional ByVal pColClear As Boolean = False, _
    Optional ByVal pPaidStatus As enPaidStatus = enPaidStatus.psAll, _
    Optional ByVal pTxnIDAR() As String = Nothing, _
    Optional ByRef pOutTxnID As String = "", _
    Optional ByRef pOutEditSequence As String = "", _
    Optional ByRef pOutInvoiceRetList As List(Of Invoice) = Nothing, _
    Optional ByRef pOutInvoiceReadOnlyColObj As Collection = Nothing, _
    Optional ByRef pOutReason As String = "") As Boolean
        Dim HaveRecord As Boolean

        On Error GoTo ErrorHandling

        ' The outputs are cleared first, so values from an earlier call cannot survive a miss.
        pOutReason = ""
        pOutTxnID = ""
        pOutEditSequence = ""
        pOutRetObj = Nothing
        pOutInvoiceReadOnlyColObj = Nothing
        fnDebug("Invoice Query Sub " & pName & ", " & pRefNo & ", " & pFromTxnDate & "-" & pToTxnDate & ", " & CStr(MyTesting), 5, False, True, True, False, False)
        WhereAt = "IQS,  Entry "

        QBOpen("", True, False, "", False, True, "XML", "")

        ' pOutTxnID, pOutEditSequence, the read-only collection and pOutReason are filled by the
        ' helper through ByRef arguments.
        pOutInvoiceRetList = QBAPIV3Cl.QBAPIInvoiceQuerySub(pName, pTxnID, pListID, Nothing, pRefNo, pFromTxnDate, pToTxnDate, pFromModDate,
                                           pFromModTime, pToModDate, pToModTime, Nothing, Nothing, Nothing, Nothing, pTxnIDAR, pPaidStatus, pOutTxnID, pOutEditSequence, Nothing, pOutInvoiceReadOnlyColObj, pOutReason)
        ' A record counts as found only when the list is neither Nothing nor empty, as judged by
        ' aIsNothingOrEmpty.
        HaveRecord = Not aIsNothingOrEmpty(pOutInvoiceRetList, "")
        If HaveRecord Then
            If pDoCollection Then
                ' A missing Collection is created. An existing one is cleared only with pColClear,
                ' otherwise these invoices are appended to what it already holds.
                If pCol Is Nothing Then
                    pCol = New Collection
                ElseIf pColClear Then
                    pCol.Clear()
                End If
                ' pOutRetObj serves as the loop variable here. It is set to the first invoice
                ' right after the loop.
                For Each pOutRetObj In pOutInvoiceRetList
                    pCol.Add(pOutRetObj)
                Next
            End If
            pOutRetObj = pOutInvoiceRetList(0)
            GoTo DoneInvoiceQuerySub
        End If

DoneInvoiceQuerySub:
        fnDebug("Invoice Query Sub Exit " & HaveRecord & " " & pOutReason, 5, False, True, True, False, False)
        ' Both the normal path and the error path set the result here from HaveRecord.
        InvoiceQuerySub = HaveRecord
        Exit Function
ErrorHandling:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Invoice Query Sub Exit Err=" & CStr(Ern) & " " & Erd & " " & WhereAt
        If MyTesting Then
            Stop
            Resume
        End If
        ' The request and response message sets are logged as XML when present, to help trace the
        ' failure.
        If Not RequestMsgSetQ Is Nothing Then
            fnDebug("Invoice Query Sub Request " & RequestMsgSetQ.ToXMLString(), 5, False, True, True, False, False)
        Else
            fnDebug("Invoice Query Sub Request Nothing", 5, False, True, True, False, False)
        End If
        If Not ResponseMsgSetQ Is Nothing Then
            fnDebug("Invoice Query Sub Resposne " & ResponseMsgSetQ.ToXMLString(), 5, False, True, True, False, False)
        Else
            fnDebug("Invoice Query Sub Resposne Nothing", 5, False, True, True, False, False)
        End If
        pOutReason = Msg
        pOutReason = Msg
        Call DoErrorsNoReturn(Msg, "ERROR" & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        ' After the report, the routine returns through the normal exit, so the result is whatever
        ' HaveRecord held when the error occurred.
        Resume DoneInvoiceQuerySub
    End Function
End Class
