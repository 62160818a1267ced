Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService

Partial Public Class QBAPIV3Cl

	' ******************* START Vendor common code

    '***************************************************************
    '* Procedure: CheckVendorBounds
    '* Purpose: ReDim the AR holding the values
    '*          NOTE: COllections do not work, they need a Key specified when you Add them.
    '* Inputs: pNew signifies brand new list, pInitVal default value number
    '*             or add number to end of current list if
    '* Outputs: TRUE  successful, FALSE something bad happend (where((erd))  
    '*   Note: Could have MsgApp critical also with more Application specifics
    '*    but Calling procedure has no way to know whay happend unless you pass
    '*    back a msg or erd EXTERNALLY     (so calling proc can determine)
    '*
    '***************************************************************
    Public Shared Function CheckVendorBounds(Optional ByRef pNew As Boolean = False,
                                      Optional ByRef pInitVal As Int32 = 2000,
                                    Optional ByRef pIncrVal As Int32 = 1000,
                                    Optional ByRef pVal As Int32 = -33,
                                    Optional ByRef pForceReDim As Object = False,
                                              Optional ByRef pOutReason As String = "") As Boolean
        Dim i2 As Int32
        Dim i1 As Int32
        Dim i2Int As Int32

        On Error GoTo PROC_ERR

        WhereAt = "CVB, ENTRY "
        WhereAt = "CVB, i2=" & i2
        If pVal > 0 Then i2 = pVal

        If VendorCollection Is Nothing Then VendorCollection = New Collection

        If pNew Or (VendorNameAR Is Nothing) Then
            VendorNdx = 0 ' Since zero based AR, force to 0 idx 1st element
            i1 = pInitVal
            WhereAt = "CVB, i2=" & i2 & "/" & Erd
            ReDim VendorNameAR(i1), _
                VendorFNAR(i1), VendorIDAR(i1), VendorSyncTokenAR(i1), VendorCurrencyNameAR(i1), VendorConfirmedAR(i1), VendorDateTimeCreatedStrAR(i1), VendorDateTimeModStrAR(i1), _
                VendorAccntNoAR(i1), VendorTaxIDAR(i1), _
                VendorTermsAR(i1), VendorTermsIdAR(i1)
        Else
            i2 = VendorNdx
            If pVal > 0 Then i2 = pVal
            i2Int = VendorNdx + pIncrVal
            If (i2 >= UBound(VendorNameAR)) Or pForceReDim Then
                If pForceReDim OrElse (i2 > i2Int) Then
                    i2Int = i2
                End If
                WhereAt = "CVB, pForceReDim " & i2Int
                ReDim Preserve VendorNameAR(i2Int), VendorFNAR(i2Int), VendorIDAR(i2Int), VendorSyncTokenAR(i2Int), _
                VendorCurrencyNameAR(i2Int), VendorConfirmedAR(i2Int), VendorDateTimeCreatedStrAR(i2Int), VendorDateTimeModStrAR(i2Int), _
                VendorAccntNoAR(i2Int), VendorTaxIDAR(i2Int), _
                VendorTermsAR(i2Int), VendorTermsIdAR(i2Int)
            End If
        End If

        WhereAt = "CVB, Exit "
        CheckVendorBounds = True
PROC_EXIT:
        Exit Function

PROC_ERR:

        Ern = Err.Number
        Erd = Err.Description
        Msg = "Check Vendor Bounds Err=" & Ern & " " & Erd & " " & WhereAt
        If MyTesting Then
            L = 0
            Stop
            Select Case L
                Case 0
                    Resume
                Case 1
                    Return False
                Case 2
                    Resume Next
            End Select
        End If

        pOutReason = Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Resume PROC_EXIT
    End Function
    '*************************************************
    '* Procedure: QBGetVal(String, ByRef)
    '* Purpose: Allow for null obect and set result string to ""
    '*************************************************
    Public Shared Sub QBGetValRN(ByVal pObj As Object, ByRef pDat As String, Optional ByVal pDoSpec As Boolean = False, Optional ByVal pUCase As Boolean = False)

        pDat = "" ' Default then try to get value
        On Error Resume Next
        If pObj IsNot Nothing Then
            If pObj.name IsNot Nothing Then
                Call QBGetVal(pObj.name, pDat, pDoSpec:=pDoSpec, pUCase:=pUCase)
            End If
        End If
    End Sub
    '*************************************************
    '* Procedure: QBGetVal(String, ByVal)
    '* Purpose: Allow for null obect and set result string to ""
    '*************************************************
    Public Shared Sub QBGetValRV(ByVal pObj As Object, ByRef pDat As String, Optional ByVal pDoSpec As Boolean = False, Optional ByVal pUCase As Boolean = False)
        pDat = ""
        On Error Resume Next
        If pObj IsNot Nothing Then
            Call QBGetVal(pObj.value, pDat, pDoSpec:=pDoSpec, pUCase:=pUCase)
        End If
    End Sub
    '*************************************************
    '* Procedure: QBGetVal 
    '*           pDat is always change (and return)
    '*           (of data type of Obj) (not sure it work very well)
    '*************************************************
    Public Shared Sub QBGetVal(ByVal pObj As Object, ByRef pDat As Object, Optional ByVal pAsString As Boolean = False, Optional ByVal pDoSpec As Boolean = False, Optional ByVal pUCase As Boolean = False)
        pDat = 0 ' Set to a Dummy var, changed to Same type as pObj below and returned
        On Error Resume Next
        pDat = "" ' Default then try to get value
        On Error Resume Next
        If pObj IsNot Nothing Then
            If pAsString Then
                pDat = pObj.ToString
            Else
                pDat = pObj
            End If
        End If
        If pUCase Then
            pDat = UCase(pDat)
        End If
    End Sub
    '***************************************************************
    '* Procedure: CheckDepartmentBounds
    '* Purpose: ReDim the AR holding the values
    '*          NOTE: COllections do not work, they need a Key specified when you Add them.
    '* Inputs: pNew signifies brand new list, pInitVal default value number
    '*             or add number to end of current list if
    '* Outputs: TRUE  successful, FALSE something bad happend (where((erd))  
    '*   Note: Could have MsgApp critical also with more Application specifics
    '*    but Calling procedure has no way to know whay happend unless you pass
    '*    back a msg or erd EXTERNALLY     (so calling proc can determine)
    '*
    '***************************************************************
    Public Shared Function CheckDepartmentBounds(Optional ByRef pNew As Boolean = False,
                                      Optional ByRef pInitVal As Int32 = 10,
                                    Optional ByRef pIncrVal As Int32 = 10,
                                    Optional ByRef pVal As Int32 = -33,
                                    Optional ByRef pForceReDim As Object = False,
                                     Optional ByVal pMakeNothing As Boolean = False,
                                                Optional ByRef pOutReason As String = "") As Boolean
        Dim i2 As Int32
        Dim i1 As Int32
        Dim i2Int As Int32

        On Error GoTo PROC_ERR
        WhereAt = "CVD, i2=" & i2
        If pVal > 0 Then i2 = pVal

        If DepartmentCollection Is Nothing Then DepartmentCollection = New Collection

        If pNew Or (DepartmentNameAR Is Nothing) Then
            If DepartmentCollection IsNot Nothing Then DepartmentCollection.Clear() Else DepartmentCollection = New Microsoft.VisualBasic.Collection
            DepartmentNdx = 0  ' Since zero based AR, force to 0 idx 1st element
            i1 = pInitVal
            WhereAt = "CVD, i2=" & i2 & "/" & Erd
            ReDim DepartmentNameAR(i1), DepartmentFNAR(i1), DepartmentIDAR(i1), DepartmentSyncTokenAR(i1)
        Else
            i2 = DepartmentNdx
            If pVal > 0 Then i2 = pVal
            i2Int = DepartmentNdx + pIncrVal
            If (i2 >= UBound(DepartmentNameAR)) Or pForceReDim Then
                If pForceReDim OrElse (i2 > i2Int) Then
                    i2Int = i2
                End If
                If pForceReDim AndAlso (pVal >= 0) AndAlso (pVal < DepartmentNdx) Then
                    DepartmentNdx = pVal
                End If
                WhereAt = "CVD, pForceReDim " & i2Int
                If pMakeNothing Then
                    i2Int = -1
                End If
                ReDim Preserve DepartmentNameAR(i2Int), DepartmentFNAR(i2Int), DepartmentIDAR(i2Int), DepartmentSyncTokenAR(i2Int)
            End If
        End If
        If pMakeNothing Then
            DepartmentNameAR = Nothing
            DepartmentFNAR = Nothing
            DepartmentIDAR = Nothing
            DepartmentSyncTokenAR = Nothing
            ThisDepartmentNdx = -999
        End If
        WhereAt = "CVD, Exit "
        CheckDepartmentBounds = True
PROC_EXIT:
        Exit Function

PROC_ERR:

        Ern = Err.Number
        Erd = Err.Description
        Msg = "Check Department Bounds Err=" & Ern & " " & Erd & " " & WhereAt

        If MyTesting Then
            L = 0
            Stop
            Select Case L
                Case 0
                    Resume
                Case 1
                    Return False
                Case 2
                    Resume Next
            End Select
            Resume
        End If

        pOutReason = Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Resume PROC_EXIT
    End Function
    '***************************************************************
    '* Procedure: CheckCurrencyBounds
    '* Purpose: ReDim the AR holding the values
    '*          NOTE: COllections do not work, they need a Key specified when you Add them.
    '* Inputs: pNew signifies brand new list, pInitVal default value number
    '*             or add number to end of current list if
    '* Outputs: TRUE  successful, FALSE something bad happend (where((erd))  
    '*   Note: Could have MsgApp critical also with more Application specifics
    '*    but Calling procedure has no way to know whay happend unless you pass
    '*    back a msg or erd EXTERNALLY     (so calling proc can determine)
    '*
    '***************************************************************
    Public Shared Function CheckCurrencyBounds(Optional ByRef pNew As Boolean = False,
                                      Optional ByRef pInitVal As Int32 = 10,
                                    Optional ByRef pIncrVal As Int32 = 10,
                                    Optional ByRef pVal As Int32 = -33,
                                    Optional ByRef pForceReDim As Object = False,
                                     Optional ByVal pMakeNothing As Boolean = False,
                                                Optional ByRef pOutReason As String = "") As Boolean
        Dim i2 As Int32
        Dim i1 As Int32
        Dim i2Int As Int32

        On Error GoTo PROC_ERR
        WhereAt = "CVD, i2=" & i2
        If pVal > 0 Then i2 = pVal

        If CurrencyCollection Is Nothing Then CurrencyCollection = New Collection

        If pNew Or (CurrencyNameAR Is Nothing) Then
            If CurrencyCollection IsNot Nothing Then CurrencyCollection.Clear() Else CurrencyCollection = New Microsoft.VisualBasic.Collection
            CurrencyNdx = 0  ' Since zero based AR, force to 0 idx 1st element
            i1 = pInitVal
            WhereAt = "CVD, i2=" & i2 & "/" & Erd
            ReDim CurrencyNameAR(i1), CurrencyFNAR(i1), CurrencyIDAR(i1), CurrencySyncTokenAR(i1)
        Else
            i2 = CurrencyNdx
            If pVal > 0 Then i2 = pVal
            i2Int = CurrencyNdx + pIncrVal
            If (i2 >= UBound(CurrencyNameAR)) Or pForceReDim Then
                If pForceReDim OrElse (i2 > i2Int) Then
                    i2Int = i2
                End If
                If pForceReDim AndAlso (pVal >= 0) AndAlso (pVal < CurrencyNdx) Then
                    CurrencyNdx = pVal
                End If
                WhereAt = "CVD, pForceReDim " & i2Int
                If pMakeNothing Then
                    i2Int = -1
                End If
                ReDim Preserve CurrencyNameAR(i2Int), CurrencyFNAR(i2Int), CurrencyIDAR(i2Int), CurrencySyncTokenAR(i2Int)
            End If
        End If
        If pMakeNothing Then
            CurrencyNameAR = Nothing
            CurrencyFNAR = Nothing
            CurrencyIDAR = Nothing
            CurrencySyncTokenAR = Nothing
            ThisCurrencyNdx = -999
        End If
        WhereAt = "CVD, Exit "
        CheckCurrencyBounds = True
PROC_EXIT:
        Exit Function

PROC_ERR:

        Ern = Err.Number
        Erd = Err.Description
        Msg = "Check Currency Bounds Err=" & Ern & " " & Erd & " " & WhereAt

        If MyTesting Then
            L = 0
            Stop
            Select Case L
                Case 0
                    Resume
                Case 1
                    Return False
                Case 2
                    Resume Next
            End Select
            Resume
        End If

        pOutReason = Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Resume PROC_EXIT
    End Function
    '***************************************************************
    '* Function: GetEmployeeNdx (aka GetQBEmployeeNdx)
    '* Purpose:  Pass in name of Employee return index or -1 bad
    '* Inputs:   pName
    '		     pDoQueryAlways As Boolean = False, _
    '			 pDoQueryIfNotInNdx As Boolean = True, _
    '			 Optional ByRef pOutRetObj As Employee = Nothing, _
    '			 Optional ByRef pOutId As String = "", _
    '			 Optional ByRef pOutSyncToken As String = "", _
    '			 Optional ByRef pOutReason As String = "") As Integer
    '* Outputs: Employee Class???  ????
    '*
    '*   Note: Every time you need to get vendor number you have to query...
    '***************************************************************
    Public Shared Function GetEmployeeNdx(ByVal pName As String, Optional ByVal pDoQueryAlways As Boolean = False, Optional ByVal pDoQueryIfNotInNdx As Boolean = True, Optional ByRef pOutRetObj As Employee = Nothing, Optional ByRef pOutId As String = "", Optional ByRef pOutSyncToken As String = "", Optional ByRef pOutReason As String = "") As Integer
        On Error GoTo PROC_ERR
        Dim e As List(Of Employee) = Nothing
        Dim i As Int32 = -20 ' default val
        Dim j As Int32
        Dim UCaseName As String = ""
        Dim KeyVend As String = ""
        Dim Id As String = ""
        Dim Name As String = ""
        Dim SyncToken As String = ""
        pOutReason = ""
        pOutRetObj = Nothing
        pOutId = ""
        pOutSyncToken = ""
        Call fnDebug("Get Employee Ndx " & pName & " " & pDoQueryAlways & " " & pDoQueryIfNotInNdx, 5, False, True, True, False, False)
        If pName = "" Then
            pOutReason = "Blank Name"
        Else
            If EmployeeNameAR Is Nothing Then
                Call CheckEmployeeBounds(True, 10, 20, -33, False, False)
            End If
            i = Array.IndexOf(EmployeeNameAR, pName)
            If (i < 0) Then ' Try UCASE to see if case senstive issue (cause Array.IndexOf might be BINARY (case sensitive)
                pName = UCase(pName)
                For j = 0 To EmployeeNameAR.Length - 1
                    If pName = UCase(EmployeeNameAR(j)) Then
                        i = j
                        Exit For
                    End If
                Next j
            End If
            If (i < 0) Then
                i = Array.IndexOf(EmployeeNameAR, pName)
            End If

            If pDoQueryAlways Then
                ' NOTE pOutReason is only returned, NOT passed in
                e = QBAPIEmployeeQuerySub(pName, Nothing, pOutReason)
                If aIsNothingOrEmpty(e, "") Then
                    i = -500 ' VEND NOT FOUND OR ERR
                    GoTo Exit_Function
                End If
                pOutRetObj = e(0) ' change to kindof keep connected)
                If i > -1 Then EmployeeSyncTokenAR(i) = pOutRetObj.SyncToken
            End If
            UCaseName = UCase(pName)
            For j = 0 To EmployeeNdx - 1
                If UCaseName = UCase(EmployeeNameAR(j)) Then
                    i = j
                    Exit For
                End If
            Next j
            If i < 0 Then

                If pDoQueryIfNotInNdx Then
                    ' Query here
                    e = QBAPIEmployeeQuerySub(pName, Nothing, pOutReason)
                    If aIsNothingOrEmpty(e, "") Then
                        i = -1 ' Vend not found (very bad???)
                        GoTo Exit_Function
                    End If


                    ' Could use AddEmployee
                    pOutRetObj = e(0)
                    AddEmployeeToAR(e(0), True, pOutReason)
                    i = j
                    EmployeeNdx = j + 1

                End If
            End If
            If i > -1 Then
                If pOutRetObj IsNot Nothing Then
                    pOutId = pOutRetObj.Id
                    pOutSyncToken = pOutRetObj.SyncToken
                End If
            End If
        End If

Exit_Function:
        Call fnDebug("Get Employee Ndx exit " & i & " " & pOutReason, 5, False, True, True, False, False)
        Return i
PROC_ERR:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Get Employee Ndx Err=" & Ern & " " & Erd
        If MyTesting Then
            L = 0
            Stop
            Select Case L
                Case 0
                    Resume
                Case 1
                    Return i
                Case 2
                    Resume Next
            End Select
        End If
        pOutReason = Msg

        pOutReason = Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Return i ' at this point Vend object Should have something in it.

    End Function

End Class
