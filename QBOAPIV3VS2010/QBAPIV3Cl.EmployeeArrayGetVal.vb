' Keeps a cache of QuickBooks Online employees in shared parallel arrays (stored name, first,
' middle and last name, Id, SyncToken), with a Collection of the Employee objects keyed by that
' same stored name. CheckEmployeeBounds creates or grows the arrays. AddEmployeeToAR and
' EmployeeAdd2ArrayFromObj call it first so that the slot at EmployeeNdx exists, then fill that
' slot in every array, add the Collection key and advance EmployeeNdx, which keeps one row aligned
' across all arrays. CheckItemXBounds1 applies the same sizing pattern to the item arrays. The
' QBGetVal* helpers copy late-bound properties into ByRef outputs, defaulting to "" when the
' object or property is missing.
Imports QBOAPIV3VS2010.QBAPIV3Cl
Imports Microsoft.VisualBasic
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.LinqExtender
Imports System.Web
Imports System.Web.HttpServerUtility
Imports System.Web.HttpApplication
Imports System.Web.SessionState
Imports System.Web.HttpApplicationState

Partial Public Class QBAPIV3Cl


#Region "Employees"


    ''' <summary>
    ''' Stores the name (FullyQualifiedName, or DisplayName when that is empty), Id and SyncToken at
    ''' EmployeeNdx. Returns True whenever the employee is not Nothing, even when the name is
    ''' already a Collection key. In that case only pOutReason records it, and the row is still
    ''' written, so a duplicate takes a second slot.
    ''' </summary>
    Public Shared Function AddEmployeeToAR( _
                ByVal pEmployee As Employee, _
                Optional ByVal pConfirm As Boolean = True, _
                Optional ByRef pOutReason As String = "") As Boolean
        On Error GoTo L0

        If pEmployee Is Nothing Then
            pOutReason = "Employee object is nothing"
        Else

            ' Must run before the writes below, because it grows the arrays once EmployeeNdx
            ' reaches their upper bound.
            Call CheckEmployeeBounds()

            EmployeeNameAR(EmployeeNdx) = pEmployee.FullyQualifiedName
            If EmployeeNameAR(EmployeeNdx) = "" Then EmployeeNameAR(EmployeeNdx) = pEmployee.DisplayName
            EmployeeIDAR(EmployeeNdx) = pEmployee.Id
            EmployeeSyncTokenAR(EmployeeNdx) = pEmployee.SyncToken

            ' add key
            If Not (EmployeeCollection.Contains(EmployeeNameAR(EmployeeNdx))) Then
                ' The Contains test is needed because Collection.Add throws on a key that is
                ' already present. The key here is the name as stored, not upper-cased.
                EmployeeCollection.Add(pEmployee, EmployeeNameAR(EmployeeNdx))
            Else
                pOutReason = "Employee already in collection " & EmployeeNameAR(EmployeeNdx)
            End If

            '******************************************************* Increment index
            EmployeeNdx = EmployeeNdx + 1

            AddEmployeeToAR = True
        End If

        ' Logs only on the Nothing case or when a duplicate reason was set, so a normal add stays
        ' quiet.
        If AddEmployeeToAR = False OrElse pOutReason <> "" Then
            fnDebug("Add Employee To AR exit " & AddEmployeeToAR & " " & pOutReason, 5, False, True, True, False, False)
        End If

        Exit Function

' Under MyTesting, Stop breaks into the debugger, and the value given to L there picks the
' outcome: 0 retries the failing line, 1 exits, 2 continues after it. Otherwise the message goes
' back in pOutReason, and the function returns False if the error came before the result was set.
L0:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Add Employee To AR Err=" & Ern & " " & Erd
        If MyTesting = True Then
            L = 0
            Stop
            If L = 0 Then Resume
            If L = 1 Then Exit Function
            If L = 2 Then Resume Next
        End If
        pOutReason = Msg
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)

        Exit Function

    End Function
    ''' <summary>
    ''' Has three modes. When pNew is True or the arrays are Nothing, it resets EmployeeNdx to 0 and
    ''' allocates all six arrays with upper bound pInitVal; the default 20 gives 21 slots. When the
    ''' index reaches the bound, it grows them with Preserve. For example, EmployeeNdx 20 against
    ''' UBound 20 gives a new bound of 40 with contents kept. pVal (default -33, meaning not given)
    ''' replaces EmployeeNdx as the index only when positive.
    ''' </summary>
    Public Shared Function CheckEmployeeBounds( _
                    Optional ByRef pNew As Boolean = False, _
                    Optional ByRef pInitVal As Integer = 20, _
                    Optional ByRef pIncrVal As Integer = 20, _
                    Optional ByRef pVal As Integer = -33, _
                    Optional ByRef pForceReDim As Boolean = False, _
                    Optional ByVal pMakeNothing As Boolean = False _
                    ) As Boolean

        Dim pReturn As Boolean = False
        Dim pNewVal As Integer
        Dim pOutReason As String = ""
        CheckEmployeeBounds = True
        On Error GoTo L1

        Dim pIndex As Integer = EmployeeNdx
        If pVal > 0 Then pIndex = pVal
        ' An existing Collection keeps its keys even when pNew rebuilds the arrays.
        If EmployeeCollection Is Nothing Then EmployeeCollection = New Collection

        If pNew = True OrElse EmployeeNameAR Is Nothing Then
            'Make a new dynamic variable table
            EmployeeNdx = 0
            pNewVal = pInitVal
            ReDim EmployeeNameAR(pNewVal)
            ReDim EmployeeFNameAR(pNewVal)
            ReDim EmployeeLNameAR(pNewVal)
            ReDim EmployeeMNameAR(pNewVal)
            ReDim EmployeeIDAR(pNewVal)
            ReDim EmployeeSyncTokenAR(pNewVal)

        ElseIf pIndex >= UBound(EmployeeNameAR) OrElse pForceReDim = True Then
            'Expand dynamic variable table
            If pForceReDim = True AndAlso pVal >= 0 AndAlso pVal < EmployeeNdx Then EmployeeNdx = pVal
            pNewVal = pIndex + pIncrVal
            ' pForceReDim sets the bound to exactly the index instead of index plus pIncrVal, so
            ' it can shrink the arrays. For example, pVal 5 with UBound 40 gives a bound of 5, and
            ' rows past 5 are lost.
            If pForceReDim = True Or pIndex > pNewVal Then pNewVal = pIndex
            ReDim Preserve EmployeeNameAR(pNewVal)
            ReDim Preserve EmployeeFNameAR(pNewVal)
            ReDim Preserve EmployeeLNameAR(pNewVal)
            ReDim Preserve EmployeeMNameAR(pNewVal)
            ReDim Preserve EmployeeIDAR(pNewVal)
            ReDim Preserve EmployeeSyncTokenAR(pNewVal)
        End If

        ' Runs after any sizing above. It releases every array and resets both indexes, and
        ' because EmployeeNameAR is then Nothing, the next call takes the creation branch.
        If pMakeNothing Then

            EmployeeNameAR = Nothing
            EmployeeFNameAR = Nothing
            EmployeeLNameAR = Nothing
            EmployeeMNameAR = Nothing
            EmployeeIDAR = Nothing
            EmployeeSyncTokenAR = Nothing
            EmployeeNdx = 0
            ThisEmployeeNdx = -999

        End If

        Return True

' The L choice under MyTesting works as in AddEmployeeToAR (1 continues, 2 returns). Outside
' testing it returns False, not the True set at entry.
L1:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Check Item X Bounds Err=" & Ern & " " & Erd
        If MyTesting = True Then
            L = 0
            Stop
            If L = 0 Then Resume
            If L = 1 Then Resume Next
            If L = 2 Then Return pReturn
        End If
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Return pReturn

    End Function
    ''' <summary>
    ''' Works like AddEmployeeToAR, with two differences: the stored name and key are upper-cased,
    ''' and the first, middle and last name arrays are also filled. The result is a boxed Boolean.
    ''' Because pEmployee is not checked for Nothing, a Nothing employee raises an error that the
    ''' handler turns into False.
    ''' </summary>
    Public Shared Function EmployeeAdd2ArrayFromObj(ByVal pEmployee As Employee, _
                                Optional ByRef pOutReason As String = "" _
                                ) As Object

        Dim pTryCount As Integer = 0
        Dim pMsg As String = ""
        On Error GoTo L0

        Dim pReturn As Boolean

        Call CheckEmployeeBounds()

        EmployeeNameAR(EmployeeNdx) = UCase(pEmployee.FullyQualifiedName)
        If EmployeeNameAR(EmployeeNdx) = "" Then _
            EmployeeNameAR(EmployeeNdx) = UCase(pEmployee.DisplayName)
        ' QBGetVal with pUCase True upper-cases the value and turns a Nothing name part into "",
        ' so each name array gets a string in every filled row.
        QBGetVal(pEmployee.FamilyName, EmployeeLNameAR(EmployeeNdx), False, False, True)
        QBGetVal(pEmployee.GivenName, EmployeeFNameAR(EmployeeNdx), False, False, True)
        QBGetVal(pEmployee.MiddleName, EmployeeMNameAR(EmployeeNdx), False, False, True)
        EmployeeIDAR(EmployeeNdx) = pEmployee.Id
        EmployeeSyncTokenAR(EmployeeNdx) = pEmployee.SyncToken

        ' add key
        If Not (EmployeeCollection.Contains(EmployeeNameAR(EmployeeNdx))) Then
            EmployeeCollection.Add(pEmployee, EmployeeNameAR(EmployeeNdx))
        Else
            pOutReason = "Emp Collection already contains name " & EmployeeNameAR(EmployeeNdx)
        End If

        ' The index advances even when the key already existed, matching AddEmployeeToAR.
        EmployeeNdx = EmployeeNdx + 1

        pReturn = True
        Return pReturn

L0:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Check Employee X Bounds Err=" & Ern & " " & Erd
        If MyTesting = True Then
            L = 0
            Stop
            If L = 0 Then Resume
            If L = 1 Then Resume Next
            If L = 2 Then Return False
        End If

        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Return False
    End Function
#End Region

    ''' <summary>
    ''' Instance method that sizes the item arrays the same way as CheckEmployeeBounds, with larger
    ''' defaults. A first call allocates bound 2000, and reaching it grows the arrays by 1000, for
    ''' example 2000 to 3000. Unlike the employee version, pForceReDim never moves ItemXndx back, no
    ''' Collection is touched, and pMakeNothing is not offered.
    ''' </summary>
    Function CheckItemXBounds1( _
                Optional ByRef pNew As Boolean = False, _
                Optional ByRef pInitVal As Integer = 2000, _
                Optional ByRef pIncrVal As Integer = 1000, _
                Optional ByRef pVal As Integer = -33, _
                Optional ByRef pForceReDim As Object = False, _
                Optional ByRef pOutReason As String = "" _
                ) As Boolean

        On Error Resume Next
        On Error GoTo L1

        Dim pCI As Integer = ItemXndx
        If pVal > 0 Then pCI = pVal

        If pNew = True OrElse ItemXNameAR Is Nothing Then

            'Make a new dynamic variable table
            ItemXndx = 0
            Dim pNewVal As Integer = pInitVal
            ReDim ItemXNameAR(pNewVal)
            ReDim ItemXFNAR(pNewVal)
            ReDim ItemXIDAR(pNewVal)
            ReDim ItemXSyncTokenAR(pNewVal)
            ReDim ItemXTypeStrAR(pNewVal)
            ReDim ItemXDescAR(pNewVal)
            ReDim ItemXTypeAR(pNewVal)
            ReDim ItemXTypeCodeAR(pNewVal)
            ReDim ItemXPrefVendorAR(pNewVal)
            ReDim ItemXSalesAndPurchaseAR(pNewVal)
            ReDim ItemXPriceAR(pNewVal)
            ReDim ItemXCostAR(pNewVal)
            ReDim ItemXIsDupAR(pNewVal)
            ReDim ItemXConfirmedAR(pNewVal)
            ' The item count is the second dimension because ReDim Preserve can only resize the
            ' last dimension of a multidimensional array. Each item gets custom-field rows 0 to
            ' 30.
            ReDim ItemXCustomFldValuesAR(30, pNewVal)
            ReDim ItemXPrefVendorAR(pNewVal)
            ReDim ItemXCustomFldNamesAR(30, pNewVal)
            ReDim ItemXPrefVendorAR(pNewVal)
            ReDim ItemXQtyOnHandDblAR(pNewVal)
            ReDim ItemXQtyOnOrderDblAR(pNewVal)
            ReDim ItemXQtyOnSalesOrderDblAR(pNewVal)
            ReDim ItemXTaxCodeAR(pNewVal)
            ReDim ItemXMPNAR(pNewVal)
            ReDim ItemXConfirmedRecentAR(pNewVal)
            ReDim ItemXPickQtyDblAR(pNewVal)
            ReDim ItemXDBProdIDAR(pNewVal)
            ReDim ItemXUOMAR(pNewVal)
            ReDim ItemXUOMPOAR(pNewVal)
            ReDim ItemXUOMPOEDIAR(pNewVal)
            ReDim ItemXMICQtyDeltaThisCycleDBLAR(pNewVal)
            ReDim ItemXMICQtyDeltaThisOrderDBLAR(pNewVal)
            ReDim ItemXAccntIncomeAR(pNewVal)
            ReDim ItemXAccntCOGSExpAR(pNewVal)
            ReDim ItemXAccntAssetAR(pNewVal)
            ReDim ItemXDateTimeCreatedStrAR(pNewVal)
            ReDim ItemXDateTimeModStrAR(pNewVal)

        ElseIf pCI >= UBound(ItemXNameAR) Or pForceReDim Then
            'Expand dynamic variable table
            Dim pNewVal As Integer = pCI + pIncrVal
            If pForceReDim Or pCI > pNewVal Then pNewVal = pCI
            ReDim Preserve ItemXNameAR(pNewVal)
            ReDim Preserve ItemXFNAR(pNewVal)
            ReDim Preserve ItemXIDAR(pNewVal)
            ReDim Preserve ItemXSyncTokenAR(pNewVal)
            ReDim Preserve ItemXTypeStrAR(pNewVal)
            ReDim Preserve ItemXDescAR(pNewVal)
            ReDim Preserve ItemXTypeAR(pNewVal)
            ReDim Preserve ItemXTypeCodeAR(pNewVal)
            ReDim Preserve ItemXPrefVendorAR(pNewVal)
            ReDim Preserve ItemXSalesAndPurchaseAR(pNewVal)
            ReDim Preserve ItemXPriceAR(pNewVal)
            ReDim Preserve ItemXCostAR(pNewVal)
            ReDim Preserve ItemXIsDupAR(pNewVal)
            ReDim Preserve ItemXConfirmedAR(pNewVal)
            ReDim Preserve ItemXCustomFldValuesAR(30, pNewVal)
            ReDim Preserve ItemXPrefVendorAR(pNewVal)
            ReDim Preserve ItemXCustomFldNamesAR(30, pNewVal)
            ReDim Preserve ItemXPrefVendorAR(pNewVal)
            ReDim Preserve ItemXQtyOnHandDblAR(pNewVal)
            ReDim Preserve ItemXQtyOnOrderDblAR(pNewVal)
            ReDim Preserve ItemXQtyOnSalesOrderDblAR(pNewVal)
            ReDim Preserve ItemXTaxCodeAR(pNewVal)
            ReDim Preserve ItemXMPNAR(pNewVal)
            ReDim Preserve ItemXConfirmedRecentAR(pNewVal)
            ReDim Preserve ItemXPickQtyDblAR(pNewVal)
            ReDim Preserve ItemXDBProdIDAR(pNewVal)
            ReDim Preserve ItemXUOMAR(pNewVal)
            ReDim Preserve ItemXUOMPOAR(pNewVal)
            ReDim Preserve ItemXUOMPOEDIAR(pNewVal)
            ReDim Preserve ItemXMICQtyDeltaThisCycleDBLAR(pNewVal)
            ReDim Preserve ItemXMICQtyDeltaThisOrderDBLAR(pNewVal)
            ReDim Preserve ItemXAccntIncomeAR(pNewVal)
            ReDim Preserve ItemXAccntCOGSExpAR(pNewVal)
            ReDim Preserve ItemXAccntAssetAR(pNewVal)
            ReDim Preserve ItemXDateTimeCreatedStrAR(pNewVal)
            ReDim Preserve ItemXDateTimeModStrAR(pNewVal)
        End If

        Return True

' Under MyTesting this always retries the failing line after Stop. Otherwise the message returns
' in pOutReason together with False.
L1:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Check Item X Bounds Err=" & Ern & " " & Erd
        If MyTesting = True Then
            Stop
            Resume
        End If
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, _
                "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Return False

    End Function
#Region "Generic Formatting Routines"


    ''' <summary>
    ''' Reads Id late-bound from any object through QBGetVal without string conversion or
    ''' upper-casing. pDat stays "" when pObj is Nothing or the property cannot be read.
    ''' </summary>
    Public Shared Sub QBGetValID(ByVal pObj As Object, ByRef pDat As Object)

        pDat = ""
        On Error Resume Next
        If Not (pObj Is Nothing) Then
            QBGetVal(pObj.Id, pDat, False, False, False)
        End If

        On Error GoTo 0
    End Sub
    ''' <summary>
    ''' FullyQualifiedName is read late-bound, so an object without that property leaves pDat as ""
    ''' under Resume Next instead of raising an error.
    ''' </summary>
    Public Shared Sub QBGetValFN(ByVal pObj As Object, ByRef pDat As String, Optional ByVal pDoSpec As Boolean = False, Optional ByVal pUCase As Boolean = False)
        pDat = ""
        On Error Resume Next
        If Not pObj Is Nothing Then
            If Not pObj.FullyQualifiedName Is Nothing Then
                QBGetVal(pObj.FullyQualifiedName, pDat, False, pDoSpec, pUCase)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Copies Id only when it is not Nothing. The Err.Number check keeps pDat empty if reading Id
    ''' raised an error.
    ''' </summary>
    Public Shared Sub QBGetValListID(ByVal pObj As Object, ByRef pDat As String)
        pDat = ""
        If Not (pObj Is Nothing) Then
            On Error Resume Next
            If Not (pObj.Id Is Nothing) Then
                If Err.Number = 0 Then
                    pDat = pObj.Id
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' The body is the same as QBGetVal. pAsString chooses between ToString and the raw value, and
    ''' pUCase also applies when pObj is Nothing, which yields UCase("") = "".
    ''' </summary>
    Public Shared Sub QBGetValxxxx(ByVal pObj As Object, ByRef pDat As Object, Optional ByVal pAsString As Boolean = False, Optional ByVal pDoSpec As Boolean = False, Optional ByVal pUCase As Boolean = False)

        pDat = 0
        On Error Resume Next
        pDat = ""
        On Error Resume Next
        If Not (pObj Is Nothing) Then
            If pAsString = True Then
                pDat = pObj.ToString
            Else
                pDat = pObj
            End If
        End If

        If pUCase Then
            pDat = UCase(pDat)
        End If

    End Sub


#End Region

    ''' <summary>
    ''' Sets a percentage rate on a sales line. AnyIntuitObject holds the value, and ItemElementName
    ''' tells the SDK which choice element that value is, so both must be set together for the rate
    ''' to serialize as RatePercent.
    ''' </summary>
    Public Function QBSetValRatePC(ByRef pObj As SalesItemLineDetail, ByRef pDat As Object, _
                    Optional ByRef pBlanksOK As Boolean = False, _
                    Optional ByRef pAsString As Boolean = False, _
                    Optional ByRef pAmtFormat As Boolean = False, _
                    Optional ByRef pOutReason As String = "" _
                    ) As Boolean

        On Error GoTo L0

        Dim pReturn As Boolean = True

        pObj.AnyIntuitObject = pDat
        pObj.ItemElementName = ItemChoiceType.RatePercent

        Return pReturn

L0:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "QuickBooks Set Val RatePC Err=" & Ern & " " & Erd
        ' In testing mode this returns False right after Stop, so the reporting below runs only
        ' outside testing.
        If MyTesting = True Then
            Stop
            Return False
            Resume
        End If
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)

        Return False

    End Function

End Class
