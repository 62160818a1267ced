' Adds a vendor, modifies a vendor, adds an employee, and looks up a name as a customer, vendor or
' employee, each by delegating to QBAPIV3Cl. The three write routines first call QBOpen with the
' same fixed arguments. They then pass their own parameters by position to the matching QBAPIV3Cl
' routine and hand results back through ByRef out parameters: the object, its id, its edit
' sequence and a reason string. Every routine traps errors with On Error GoTo ErrHandler and
' leaves through ExitHandler, which logs the outcome and reason with fnDebug at level 5. The
' lookup tries customer, then vendor, then employee, and stops at the first index above -1.
Option Explicit On
#Region "Imports"
Imports DevDefined.OAuth
Imports System.Web
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Exception
Imports System.Math
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Security
Imports System.Threading.Thread
Imports System.Web.Security.Membership
Imports System.Web.UI.Page
Imports System.Web.HttpServerUtility
Imports Intuit.Ipp.LinqExtender
Imports System.Security.Cryptography
Imports System.Runtime.CompilerServices

#End Region

Partial Public Class QBCommonCL

#Region "Vendor QB"

#Region "Add/Mod"
    ''' <summary>
    ''' Success is decided by whether a Vendor object comes back in pOutVendor, not by the Boolean
    ''' the QBAPIV3Cl routine returns. pOutListId, pOutEditSequence and pOutReason are handed
    ''' straight to that routine so its results reach the caller.
    ''' </summary>
    Public Function VendorAddSub(ByVal pName As String, Optional ByVal pLName As String = Nothing, Optional ByVal pFName As String = Nothing, _
    Optional ByVal pMName As String = Nothing, Optional ByVal pSalutation As String = "", Optional ByVal pSuffix As String = "", _
    Optional ByVal pPrintOnName As String = "", Optional ByVal pCompany As String = Nothing, Optional ByVal pParent As String = Nothing, _
    Optional ByVal pParentId As String = Nothing, Optional ByVal pPhone As String = Nothing, Optional ByVal pPhoneAlt As String = Nothing, _
    Optional ByVal pPhoneMobile As String = Nothing, Optional ByVal pPhonePager As String = Nothing, Optional ByVal pFax As String = Nothing, _
    Optional ByVal pBAddrAR() As String = Nothing, Optional ByVal pEmail As String = Nothing, Optional ByVal pWeb As String = Nothing, _
    Optional ByVal pActive As String = Nothing, Optional ByVal pContact As String = Nothing, Optional ByVal pContactAlt As String = Nothing, _
    Optional ByVal TaxCode As String = Nothing, Optional ByVal TaxCodeId As String = Nothing, _
    Optional ByVal pNotes As String = Nothing, Optional ByVal pIsJob As Boolean = False, Optional ByVal pPaymentMethod As String = Nothing, _
    Optional ByVal pPaymentMethodId As String = Nothing, Optional ByVal pTerms As String = Nothing, _
    Optional ByVal pTermsId As String = Nothing, Optional ByVal pDeliveryMethod As String = Nothing, _
    Optional ByVal pTaxNumber As String = Nothing, Optional ByVal pAccntNo As String = Nothing, Optional ByVal pOpenBalStr As String = "", _
    Optional ByVal pOpenBalDate As DateTime = Nothing, Optional ByVal p1099Str As String = "", Optional ByVal pBillRateStr As String = "", Optional ByVal pLimit As String = "", _
    Optional ByRef pOutVendor As Vendor = Nothing, Optional ByRef pOutListId As String = "", Optional ByRef pOutEditSequence As String = "", _
    Optional ByVal pAddObj As Object = Nothing, _
    Optional ByVal pTaxCode As String = "", Optional ByVal pTaxItem As String = "", Optional ByVal pPager As String = "", Optional ByVal pType As Object = Nothing, Optional ByVal pReportErr As Boolean = False, Optional ByRef pOutReason As String = "") As Boolean
        ' Any run-time error from here on jumps to ErrHandler, which ends at ExitHandler unless
        ' MyTesting makes it rerun the failing statement.
        On Error GoTo ErrHandler
        ' Set before anything else, so an error in QBOpen or in the service call below leaves the
        ' function returning False.
        VendorAddSub = False

        Dim cnt As Integer = 0
        Dim cntMsg As String = ""
        Dim ctx As ServiceContext = Nothing
        Dim dataSrv As DataService = Nothing
        ' Clearing pOutVendor is what makes the final IsNot Nothing test reflect this call. If the
        ' service routine never assigns it, the function returns False instead of reporting an
        ' object left in the caller's variable.
        pOutReason = "" : pOutVendor = Nothing
        ' The same QBOpen call, with the same fixed arguments, that VendorModSub and
        ' EmployeeAddSub make before their service calls.
        QBOpen("", True, False, "", False, True, "XML", "")

        ' Arguments are positional: an empty string follows pName, and Nothing or False fill
        ' several slots, so any change to QBAPIVendorAddSub's parameter list must be mirrored
        ' here. The Boolean it returns is overwritten on the next line.
        VendorAddSub = QBAPIV3Cl.QBAPIVendorAddSub(pName, "", pLName, pFName, pMName, pSalutation, pSuffix, _
            pPrintOnName, pCompany, pParent, pParentId, pPhone, pPhoneAlt, pPhoneMobile, pPhonePager, pFax, pBAddrAR, Nothing, _
            pEmail, pWeb, pActive, pContact, pContactAlt, Nothing, Nothing, pNotes, False, False, pPaymentMethod, _
            Nothing, pTerms, pTermsId, pDeliveryMethod, pTaxNumber, pAccntNo, pOpenBalStr, pOpenBalDate, p1099Str, pBillRateStr, pLimit, pOutVendor, pOutListId, pOutEditSequence, False, False, pOutReason)
        ' Example: the service routine returns True but leaves pOutVendor as Nothing, so the
        ' function returns False. It returns True exactly when a Vendor object came back.
        VendorAddSub = pOutVendor IsNot Nothing

ExitHandler:
        ' Reached on both the normal and the error path. The logged reason is whatever pOutReason
        ' holds, and this routine's error handler does not set it.
        fnDebug("Vendor Add Sub Exit " & VendorAddSub & " " & pOutReason, 5, False, True, True, False, False)
        Exit Function
ErrHandler:
        ' Err.Number and Err.Description are captured first, before any later call can clear Err.
        Ern = Err.Number : Erd = Err.Description
        Msg = "Vendor Add Sub Err=" & Ern & " " & Erd
        ' Both Stop and Resume belong to the single-line If. With MyTesting True, the debugger
        ' breaks and Resume reruns the failing statement, so the rest of the handler is skipped;
        ' with it False, execution falls through to the report.
        If MyTesting Then Stop : Resume
        ' The error text goes into Msg and this report, not into pOutReason, so the caller sees
        ' only the reason the service routine set, or an empty string.
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        VendorAddSub = False
        ' Resume ExitHandler clears the error state and continues at the exit log, so the False
        ' set just above is what the caller receives.
        Resume ExitHandler
    End Function

    ''' <summary>
    ''' pListID and pEditSequence become the Id and SyncToken of the Vendor built below. Both must
    ''' be non-empty, or the routine returns False without calling QBOpen or the service. Unlike
    ''' VendorAddSub, the result is the service routine's own Boolean.
    ''' </summary>
    Public Function VendorModSub(ByRef pListID As String, ByRef pEditSequence As String, Optional ByVal pName As String = "", Optional ByVal pLName As String = Nothing, Optional ByVal pFName As String = Nothing, _
        Optional ByVal pMName As String = Nothing, Optional ByVal pSalutation As String = "", Optional ByVal pSuffix As String = "", _
        Optional ByVal pPrintOnName As String = "", Optional ByVal pCompany As String = Nothing, Optional ByVal pParent As String = Nothing, _
        Optional ByVal pParentId As String = Nothing, Optional ByVal pPhone As String = Nothing, Optional ByVal pPhoneAlt As String = Nothing, _
        Optional ByVal pPhoneMobile As String = Nothing, Optional ByVal pPhonePager As String = Nothing, Optional ByVal pFax As String = Nothing, _
        Optional ByVal pBAddrAR() As String = Nothing, Optional ByVal pEmail As String = Nothing, Optional ByVal pWeb As String = Nothing, _
        Optional ByVal pActive As String = Nothing, Optional ByVal pContact As String = Nothing, Optional ByVal pContactAlt As String = Nothing, _
        Optional ByVal TaxCode As String = Nothing, Optional ByVal TaxCodeId As String = Nothing, _
        Optional ByVal pNotes As String = Nothing, Optional ByVal pIsJob As Boolean = False, Optional ByVal pPaymentMethod As String = Nothing, _
         Optional ByVal pPaymentMethodId As String = Nothing, Optional ByVal pTerms As String = Nothing, _
        Optional ByVal pTermsId As String = Nothing, Optional ByVal pDeliveryMethod As String = Nothing, _
        Optional ByVal pTaxNumber As String = Nothing, Optional ByVal pAccntNo As String = Nothing, Optional ByVal pOpenBalStr As String = "", _
        Optional ByVal pOpenBalDate As DateTime = Nothing, Optional ByVal p1099Str As String = "", Optional ByVal pBillRateStr As String = "", Optional ByVal pLimit As String = "", _
        Optional ByRef pOutVendor As Vendor = Nothing, Optional ByRef pOutListId As String = "", Optional ByRef pOutEditSequence As String = "", _
        Optional ByVal pAddObj As Object = Nothing, _
        Optional ByVal pTaxCode As String = "", Optional ByVal pTaxItem As String = "", Optional ByVal pPager As String = "", Optional ByVal pType As Object = Nothing, Optional ByVal pReportErr As Boolean = False, Optional ByRef pOutReason As String = "") As Boolean
        On Error GoTo ErrHandler
        ' pOutListId gets the incoming id before any check, so even an early exit hands the id
        ' back. pOutEditSequence starts empty and gets a value only from the service call.
        VendorModSub = False : pOutReason = "" : pOutListId = pListID : pOutEditSequence = ""
        fnDebug("Vendor Mod Sub " & pListID, 5, False, True, True, False, False)
        ' Example: pListID = "" skips straight to ExitHandler, which logs "Vendor Mod Sub Exit
        ' False " with an empty reason.
        If pListID = "" Then GoTo ExitHandler
        If pEditSequence = "" Then GoTo ExitHandler
        QBOpen("", True, False, "", False, True, "XML", "")
        ' City, State and PostalCode are class fields shared with other QBCommonCL members.
        ' Clearing them here means no value from an earlier call survives into this one.
        City = "" : State = "" : PostalCode = ""
        ' VendorMod is also a class field, so this Vendor, carrying the id and SyncToken, stays
        ' reachable by other members after the call. The service call itself receives the
        ' VendorRet field.
        VendorMod = New Vendor()
        VendorMod.Id = pListID
        VendorMod.SyncToken = pEditSequence
        ' The return value is the service routine's Boolean, unchanged. If an error is raised
        ' inside the call, the function keeps the False set on entry.
        VendorModSub = QBAPIV3Cl.QBAPIVendorModSub(pListID, pEditSequence, VendorRet, pName, pLName, pFName, pMName, pSalutation, pSuffix, "", pCompany, _
            Nothing, Nothing, pPhone, pPhoneAlt, pPhoneMobile, pPager, pFax, pBAddrAR, Nothing, pEmail, pWeb, Nothing, _
            pContact, pContactAlt, Nothing, Nothing, _
            pNotes, pTaxNumber, pAccntNo, pTerms, pTermsId, p1099Str, True, pOutListId, pOutEditSequence, pOutReason)
ExitHandler:
        fnDebug("Vendor Mod Sub Exit " & VendorModSub & " " & pOutReason, 5, False, True, True, False, False)
        Exit Function
ErrHandler:
        Ern = Err.Number : Erd = Err.Description
        ' The reason goes into pOutReason, so both the caller and the exit log see the error
        ' number and description.
        pOutReason = "Vendor Mod Sub  Err=" & Ern & " " & Erd
        If MyTesting Then
            ' L is set to 0 before Stop. While stopped in the debugger, setting L to 1 returns
            ' False at once and skips the exit log, setting it to 2 continues after the failing
            ' statement, and leaving it at 0 reruns that statement.
            L = 0 : Stop
            If L = 0 Then Resume
            If L = 1 Then Return False
            If L = 2 Then Resume Next
        End If
        ' Msg is filled but no dialog is shown here, unlike VendorAddSub and EmployeeAddSub, which
        ' call DoErrorsNoReturn. The error reaches the caller only as pOutReason.
        Msg = "Unable to complete Vendor Mod " & vbCrLf & pOutReason
        Resume ExitHandler
    End Function

#End Region

#End Region

#Region "Employee Routines"
    ''' <summary>
    ''' Success is judged by pOutEmployee being non-Nothing after the service call. Unlike
    ''' VendorAddSub, this routine does not reset it first, so a caller that wants the test to
    ''' reflect only this call passes Nothing in.
    ''' </summary>
    Public Function EmployeeAddSub(ByRef pOutEmployee As Employee, ByVal pName As String, Optional ByVal pLName As String = Nothing, Optional ByVal pFName As String = Nothing, _
        Optional ByVal pMName As String = Nothing, Optional ByVal pSalutation As String = "", Optional ByVal pSuffix As String = "", _
        Optional ByVal pDisplayNameOnCheck As String = "", Optional ByVal pCompany As String = Nothing, Optional ByVal pParent As String = Nothing, _
        Optional ByVal pParentId As String = Nothing, Optional ByVal pPhone As String = Nothing, Optional ByVal pPhoneAlt As String = Nothing, _
        Optional ByVal pPhoneMobile As String = Nothing, Optional ByVal pFax As String = Nothing, Optional ByVal pBAddrAR() As String = Nothing, Optional ByVal pSAddrAR() As String = Nothing, Optional ByVal pEmail As String = Nothing, Optional ByVal pWeb As String = Nothing, _
        Optional ByVal pActive As String = Nothing, Optional ByVal pContact As String = Nothing, Optional ByVal pContactAlt As String = Nothing, _
        Optional ByVal TaxCode As String = Nothing, Optional ByVal TaxCodeId As String = Nothing, _
        Optional ByVal pNotes As String = Nothing, Optional ByVal pIsJob As Boolean = False, Optional ByVal pBillWithParent As Boolean = False, Optional ByVal pPaymentMethod As String = Nothing, _
         Optional ByVal pPaymentMethodId As String = Nothing, Optional ByVal pTerms As String = Nothing, _
        Optional ByVal pTermsId As String = Nothing, Optional ByVal pDeliveryMethod As String = Nothing, _
        Optional ByVal pResaleNum As String = Nothing, Optional ByVal pAccntNo As String = Nothing, _
        Optional ByVal pOpenBalStr As String = "", Optional ByVal pOpenBalDate As DateTime = Nothing, Optional ByVal pSSN As String = "", _
        Optional ByRef pOutListId As String = "", Optional ByRef pOutEditSequence As String = "", Optional ByRef pOutReason As String = "") As Boolean

        On Error GoTo ErrHandler
        EmployeeAddSub = False
        Dim cnt As Integer = 0
        Dim cntMsg As String = ""
        Dim ctx As ServiceContext = Nothing
        Dim dataSrv As DataService = Nothing
        pOutReason = ""
        QBOpen("", True, False, "", False, True, "XML", "")
        ' pSSN goes in the slot right after pCompany, and both address arrays are forwarded. The
        ' order is positional, so it must track QBAPIEmployeeAddSub's parameter list.
        EmployeeAddSub = QBAPIV3Cl.QBAPIEmployeeAddSub(pOutEmployee, pName, "", pLName, pFName, pMName, pSalutation, pSuffix, pDisplayNameOnCheck, pCompany, pSSN, pPhone, pPhoneAlt, pPhoneMobile, pBAddrAR, pSAddrAR, pEmail, pActive, pContact, pContactAlt, Nothing, Nothing, pNotes, pOutListId, pOutEditSequence, pOutReason)
        ' Replaces the service routine's Boolean with the presence of an Employee object, as
        ' VendorAddSub does for vendors.
        EmployeeAddSub = pOutEmployee IsNot Nothing
ExitHandler:
        fnDebug("Employee Add Sub Exit " & EmployeeAddSub & " " & pOutReason, 5, False, True, True, False, False)
        Exit Function
ErrHandler:
        Ern = Err.Number : Erd = Err.Description
        ' Unlike VendorAddSub, the error text is stored in pOutReason, so the caller, the dialog
        ' and the exit log all get the same message.
        pOutReason = "Employee Add Sub Err=" & Ern & " " & Erd
        ' Same debugger choice as VendorModSub: L left at 0 reruns the failing statement, 1
        ' returns False without the exit log, and 2 resumes after it.
        If MyTesting Then
            L = 0 : Stop
            If L = 0 Then Resume
            If L = 1 Then Return False
            If L = 2 Then Resume Next
        End If
        DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & pOutReason, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        EmployeeAddSub = False
        Resume ExitHandler
    End Function

#End Region

#Region "Entity Query Sub"
    ''' <summary>
    ''' Returns True with pOutTypeStr set to "Customer", "Vendor" or "Employee" for the first lookup
    ''' that matches pName. pOutNdx, pOutObj, pOutListID and pOutEditSequence then describe that
    ''' match. With no match, it returns False and pOutReason reads "Not found " followed by the
    ''' name.
    ''' </summary>
    Public Function EntityQuerySub(Optional ByVal pName As String = "", Optional ByVal pListID As String = "", Optional ByVal pMatchCriterion As String = "", _
    Optional ByRef pOutObj As Object = Nothing, Optional ByRef pOutTypeV As Object = Nothing, Optional ByRef pOutTypeStr As String = "", _
    Optional ByRef pOutEditSequence As String = "", _
    Optional ByRef pOutListID As String = "", Optional ByVal pDoReverseAlso As Boolean = False, _
    Optional ByVal pIsOrigCustNm As Boolean = True, _
    Optional ByRef pOutName As String = "", Optional ByRef pOutNdx As Integer = Nothing, Optional ByRef pCol As Collection = Nothing, Optional ByRef pOutReason As String = "") As Boolean
        On Error GoTo ErrHandler
        fnDebug("entity Query Sub entered " & pName, 5, False, True, True, False, False)
        ' pOutNdx starts at -33 and is replaced by the customer lookup's index straight away.
        ' pOutTypeStr stays empty until a lookup returns an index above -1.
        pOutReason = "" : pOutObj = Nothing : pOutTypeV = "" : pOutTypeStr = "" : pOutNdx = -33
        pOutEditSequence = ""
        pOutListID = ""
        pIsOrigCustNm = False
        pOutName = ""
        ' A return above -1 means found; any value of -1 or below sends control to the vendor
        ' lookup.
        pOutNdx = QBAPIV3Cl.GetCustomerNdx(pName, True, False, "", True, "", "", pOutObj, pOutReason)
        If pOutNdx > -1 Then
            pOutTypeStr = "Customer"
            If Not pOutObj Is Nothing Then
                ' pOutObj is declared As Object, so .id and .synctoken are bound at run time. VB
                ' matches late-bound member names without regard to case, so these reach the
                ' object's Id and SyncToken.
                pOutListID = pOutObj.id
                pOutEditSequence = pOutObj.synctoken
            End If
        Else
            ' The vendor lookup receives pOutListID and pOutEditSequence directly, but if it also
            ' returns an object, both are overwritten from that object below.
            pOutNdx = QBAPIV3Cl.GetVendorNdx(pName, False, True, pOutListID, pOutEditSequence, pOutObj, "", pOutReason)
            If pOutNdx > -1 Then
                pOutTypeStr = "Vendor"
                If Not pOutObj Is Nothing Then
                    ' Example: vendor "V1" is found but AddVendorToArray fails. pOutReason becomes
                    ' "Failed to add Vendor V1 to array and colletion ", while the function still
                    ' returns True.
                    If Not QBAPIV3Cl.AddVendorToArray(pOutObj, True, True, -3, pOutReason) Then
                        pOutReason = "Failed to add Vendor " & pName & " to array and colletion "
                    End If
                End If
            Else
                pOutNdx = QBAPIV3Cl.GetEmployeeNdx(pName, False, True, pOutObj, "", "", pOutReason)
                If pOutNdx > -1 Then
                    pOutTypeStr = "Employee"
                    ' The id and sync token come first from EmployeeIDAR and EmployeeSyncTokenAR
                    ' at the returned index. They are replaced below if the lookup also returned
                    ' an object, so the arrays serve only as the fallback.
                    pOutListID = QBAPIV3Cl.EmployeeIDAR(pOutNdx)
                    pOutEditSequence = QBAPIV3Cl.EmployeeSyncTokenAR(pOutNdx)
                End If
            End If
            ' Shared by the vendor and employee branches: when an object came back, its Id and
            ' SyncToken win over whatever the lookup or the arrays supplied.
            If pOutNdx > -1 Then
                If Not pOutObj Is Nothing Then
                    pOutListID = pOutObj.id
                    pOutEditSequence = pOutObj.synctoken
                End If
            End If
        End If
        ' The result comes from the type string alone, so a match that left pOutObj as Nothing
        ' still counts as found.
        EntityQuerySub = pOutTypeStr <> ""
        If EntityQuerySub Then
        Else
            ' Overwrites any reason left by the three lookups, so a miss reports only the name.
            pOutReason = "Not found " & pName
        End If
ExitHandler:
        fnDebug("Entity Query Sub Exit " & EntityQuerySub & " " & pOutReason & " name=" & pName & " Type=" & pOutTypeStr, 5, False, True, True, False, False)
        Exit Function
ErrHandler:
        ' No debugger stop or dialog here: the error text becomes pOutReason, and the function
        ' returns False through the exit log.
        Ern = Err.Number : Erd = Err.Description
        Msg = "Entity Query Sub Err=" & Ern & " " & Erd
        pOutReason = Msg
        EntityQuerySub = False
        Resume ExitHandler
    End Function

#End Region

End Class
