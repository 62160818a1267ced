' Keeps in-memory indexes of QuickBooks classes and customers as parallel arrays, where one index
' addresses the name, full name, id, sync token and other columns of the same record.
' CheckClassBounds allocates, grows, trims or releases the class arrays. GetThisCustomerNdx
' searches the customer rows by list id or name. When allowed, it fetches a missing customer from
' the company and appends it through AddCustomerToARFromRet, which writes one row and advances the
' caller's next-free index.
Imports System
Imports System.Diagnostics
Imports System.Collections.Generic

Imports Intuit.Ipp.Data
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.Security

Partial Public Class QBAPIV3Cl


    ''' <summary>
    ''' ThisVal is the index that must fit: pVal when positive, otherwise ClassNdx, so the default
    ''' -33 means the current count. The first call or pNew reallocates with pInitVal as upper bound
    ''' (pInitVal + 1 slots). Later calls grow the arrays only once ThisVal reaches the upper bound,
    ''' or when forced.
    ''' </summary>
    Public Shared Function CheckClassBounds(Optional ByRef pNew As Boolean = False _
        , Optional ByRef pInitVal As Integer = 50 _
        , Optional ByRef pIncrVal As Integer = 20 _
        , Optional ByRef pVal As Integer = -33 _
        , Optional ByRef pForceReDim As Boolean = False _
        , Optional ByVal pMakeNothing As Boolean = False) As Boolean

        Dim NewSize As Integer
        Dim ThisVal As Integer
        Dim ThisErrorText As String = ""

        On Error GoTo L0

        ThisVal = ClassNdx
        If (pVal > 0) Then
            ThisVal = pVal
        End If

        ' pNew also resets ClassNdx to 0 and starts a new ClassListOf, dropping every row held
        ' before.
        If (pNew = True Or ClassNameAR Is Nothing) Then
            ClassListOf = New List(Of [Class])
            ClassNdx = 0
            NewSize = pInitVal
            ReDim ClassNameAR(NewSize)
            ReDim ClassFNAR(NewSize)
            ReDim ClassIDAR(NewSize)
            ReDim ClassSyncTokenAR(NewSize)
            ReDim ClassConfirmedAR(NewSize)

        ElseIf (ThisVal >= UBound(ClassNameAR) Or pForceReDim = True) Then
            ' Growth adds pIncrVal past the needed index: upper bound 50 and ThisVal 50 give 70.
            ' pForceReDim sets the bound to exactly ThisVal, which can shrink the arrays because
            ' ReDim Preserve truncates. ThisVal > NewSize holds only for a negative pIncrVal.
            NewSize = ThisVal + pIncrVal
            If (pForceReDim = True Or ThisVal > NewSize) Then
                NewSize = ThisVal
            End If
            ' A forced resize to a positive pVal below ClassNdx pulls the count down to pVal, so
            ' it stays within the resized arrays.
            If (pForceReDim = True And pVal > 0) Then
                If (pVal < ClassNdx) Then
                    ClassNdx = pVal
                End If
            End If
            ReDim Preserve ClassNameAR(NewSize)
            ReDim Preserve ClassFNAR(NewSize)
            ReDim Preserve ClassIDAR(NewSize)
            ReDim Preserve ClassSyncTokenAR(NewSize)
            ReDim Preserve ClassConfirmedAR(NewSize)
        End If
        ' Releasing runs after any sizing above; with ClassNameAR set to Nothing, the next call
        ' takes the reinitialising branch.
        If (pMakeNothing = True) Then
            ClassNameAR = Nothing
            ClassFNAR = Nothing
            ClassIDAR = Nothing
            ClassSyncTokenAR = Nothing
            ClassConfirmedAR = Nothing
            ThisClassNdx = -999
        End If
        CheckClassBounds = True
        Exit Function

L0:

        Ern = Err.Number
        Erd = Err.Description
        Msg = "Check Class Bounds Err=" & Ern & " " & Erd

        If (MyTesting = True) Then
            L = 0
            Stop
            If (L = 0) Then
                Resume
            End If
            If (L = 1) Then
                Resume Next
            End If
            If (L = 2) Then
                Return False
            End If
        End If

        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", vbYesNo, 7, False, False, True, 1, True, Nothing)

        Return False

    End Function


    ''' <summary>
    ''' Returns the customer's row index, or -2929 when none is found. With pLstOptCust1Name set, a
    ''' match returns 0 and the row goes into the Cust1 fields. Matching uses the list id when
    ''' given, as exact text; otherwise the trimmed, upper-cased name is compared with upper-cased
    ''' CustomerFNAR.
    ''' </summary>
    Public Function GetThisCustomerNdx(ByVal pName As String _
            , Optional ByVal pDoQuery As Boolean = False _
            , Optional ByVal pThisCust As Boolean = False _
            , Optional ByVal pListID As String = "" _
            , Optional ByVal pIgnoreSettings As Boolean = False _
            , Optional ByVal pLstOptCust1Name As Boolean = False _
            , Optional ByVal pLstOptsNameLookup As Boolean = False _
            , Optional ByRef pOutReason As String = "") As Integer

        Dim Ndx As Integer
        Dim i As Integer
        Dim ThisName As String
        Dim ThisFld As String
        Dim CustDidQuery As Boolean
        Dim ThisVal As Integer
        Dim ThisErrorText As String = ""
        Dim UpperName As String
        Dim CustQueryRet As List(Of Customer)

        ThisFld = ""
        UpperName = UCase(Trim(pName))

        On Error GoTo L4
        WhereAt = "GTCN, Enter "
        Ndx = -2929

        pName = Trim(pName)
        pListID = Trim(pListID)

        ThisFld = UCase(pName)

        If (pName = "" And pListID = "") Then
            pOutReason = "Name Blank and listid blank "
            GoTo L3
        End If
        ThisVal = 0

        ' Array.IndexOf finds the first exact, case-sensitive hit to start from. With no hit the
        ' scan starts at row 0, where the case-insensitive test still matches, so "north store"
        ' misses IndexOf against "NORTH STORE" but is found in the loop.
        If (pListID <> "") Then
            ThisVal = Array.IndexOf(CustomerIDAR, pListID)
            ThisFld = pListID
        Else
            ThisVal = Array.IndexOf(CustomerFNAR, pName)
        End If
        If (ThisVal < 0) Then
            ThisVal = 0
        End If
        ' CustomerNdx is the count of filled rows, so only rows 0 to CustomerNdx - 1 are searched.
        For i = ThisVal To (CustomerNdx - 1)
            ThisName = UCase(CustomerFNAR(i))
            If (pListID <> "") Then
                ThisName = CustomerIDAR(i)
            End If
            If (ThisFld = ThisName) Then
                ThisCustomerNdx = i
                WhereAt = "GTCN, opt Name " & i
                ' A row is accepted when its id equals the list id or its full name equals the
                ' name. With pLstOptsNameLookup, a CustomerNameAR match also counts. Otherwise
                ' scanning continues at the next row.
                If (pLstOptCust1Name = False) Then
                    If (pListID = CustomerIDAR(i) And pListID <> "") Then
                    ElseIf (UpperName = UCase(CustomerFNAR(i)) And UpperName <> "") Then
                    ElseIf (UpperName = UCase(CustomerNameAR(i)) And UpperName <> "" And pLstOptsNameLookup = True) Then
                    Else
                        GoTo L0
                    End If
                    Ndx = i 'Return this one
                    GoTo L1
                End If
                WhereAt = "GTCN, opt 1 Name " & i
                ' Cust1 mode takes only a row that has an id, and the jump to L3 skips the
                ' sync-token refresh.
                If (CustomerIDAR(i) <> "") Then
                    Cust1ListID = CustomerIDAR(i)
                    ThisCustomerListID = Cust1ListID
                    Cust1Ndx = i
                    Ndx = 0 ' Return this one
                    GoTo L3
                End If
            End If
L0:
        Next i
        WhereAt = "GTCN, Not found " & i

        ' pIgnoreSettings always fetches on a miss. Otherwise a fetch needs normal mode,
        ' pThisCust, and ThisCustomerQueriedBol still False; in every other case -2929 stands.
        If (pLstOptCust1Name = False Or pIgnoreSettings = True) Then
            If (pThisCust = False And pIgnoreSettings = False) Then
                i = i

                WhereAt = "GTCN, This Cust "
            ElseIf (ThisCustomerQueriedBol = False Or pIgnoreSettings = True) Then
                WhereAt = "GTCN, This Cust not Qed "     'Cust should have already been added to AR in the customers Process
                ThisCustomerQueriedBol = pThisCust
                CustDidQuery = True
                ' CustomerRet is read after the call as the customer found. It is appended at
                ' CustomerNdx, which the add advances, and its row is then found by id.
                CustQueryRet = QBAPICustomerQuerySub(pName, Nothing, CustomerRet, "", "", pOutReason)
                ThisName = ""
                If (aIsNothingOrEmpty(CustQueryRet, ThisName) = False) Then
                    ThisCustomerListID = CustomerRet.Id
                    ThisCustomerEditSequence = CustomerRet.SyncToken

                    If (AddCustomerToARFromRet(CustomerRet, CustomerNdx, True, Nothing, True, "", ThisName) = False) Then
                        i = i

                        pOutReason = "Add Customer To AR From Ret failed "
                    Else
                        Ndx = Array.IndexOf(CustomerIDAR, CustomerRet.Id)
                    End If
                End If
            End If
        End If
L1:
        ' pDoQuery refreshes the stored sync token of a found row unless this call already
        ' queried; QuickBooks Online rejects an update with a stale SyncToken.
        If (Ndx > -1) Then
            If (pDoQuery = True And CustDidQuery = False) Then
                CustQueryRet = QBAPICustomerQuerySub(pName, Nothing, CustomerRet, "", "", pOutReason)
                ThisName = ""
                If (aIsNothingOrEmpty(CustQueryRet, ThisName) = False) Then
                    ThisCustomerEditSequence = CustomerRet.SyncToken
                    CustomerSyncTokenAR(Ndx) = ThisCustomerEditSequence
                End If
            End If
        End If
        WhereAt = "GTCN, Exit "
L3:
        fnDebug("Get This Customer Ndx " & Ndx & " " & pOutReason & " Name=" & pName & " do Q=" & pDoQuery & " this cust=" & pThisCust, 5, False, True, True, False, False)

        Return Ndx
' Errors are logged and, outside testing, shown as a prompt; Cancel only sets the status text, and
' Ndx is returned as it stood.
L4:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Get This Customer Ndx Err=" & Ern & " " & Erd
        fnDebug(Msg, 5, False, True, True, False, False)
        If (MyTesting = True) Then
            Stop
            Resume
        End If
        pOutReason = Msg
        DoErrorsNoReturnStd(Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", vbYesNoCancel, 7, False, False, True, 1, True, Nothing)
        If (RetB = vbCancel) Then
            formMainlblMsgText = "Operation Canceled (DSP2275)"
        End If
        Resume L3

    End Function

    ''' <summary>
    ''' Writes a Customer into row pNdx, or into its existing row when its Id is already stored, so
    ''' repeated loads update a row rather than duplicate it. A new customer fills pNdx and
    ''' increments it (10 becomes 11). An existing one at row 3 is updated and pNdx stays 10. pRet
    ''' Nothing or an error returns False with pOutReason.
    ''' </summary>
    Public Shared Function AddCustomerToARFromRet(ByRef pRet As Intuit.Ipp.Data.Customer, ByRef pNdx As Integer, Optional ByRef pMarkConfirmed As Boolean = True, Optional ByRef pCustomerDeltaRet As Intuit.Ipp.Data.Customer = Nothing, Optional ByRef pAddToCOl As Boolean = True, Optional ByVal pFrmSettings_cboExternalLinkCustomer_Text As String = "", Optional ByRef pOutReason As String = "") As Boolean


        Dim i As Integer
        Dim j As Short
        Dim NewAR As Boolean
        Dim OrigNdx As Integer

        Dim ErrorA As Intuit.Ipp.Exception.IdsException


        On Error GoTo L1
        pOutReason = ""

        CheckCustomerBounds(False, 500, 100, pNdx, False, False, "")
        ' The delta's full name lands in the row at the incoming pNdx; for a new customer, pRet's
        ' name written below overwrites it.
        If (pCustomerDeltaRet IsNot Nothing) Then
            QBGetVal(pCustomerDeltaRet.FullyQualifiedName, CustomerNameAR(pNdx), False, False, False)
        End If
        If (pRet Is Nothing) Then
            pOutReason = "Ret is nothing "
            GoTo L0
        End If

        ' NewAR marks that the Id already has a row, and the caller's index is saved so L0 can
        ' restore it.
        j = System.Array.IndexOf(CustomerIDAR, pRet.Id)
        If (j > -1) Then
            OrigNdx = pNdx
            pNdx = j
            NewAR = True
        End If
        '1/5/18
        QBGetValFN(pRet, CustomerFNAR(pNdx), False, False)
        QBGetVal(pRet.FullyQualifiedName, CustomerNameAR(pNdx), False, False, False)

        QBGetValRN(pRet.CustomerTypeRef, CustomerTypeAR(pNdx), False, False)

        QBGetVal(pRet.AcctNum, CustomerAccntNoAR(pNdx), False, False, False)

        If (pRet.PrimaryEmailAddr Is Nothing = False) Then
            QBGetVal(pRet.PrimaryEmailAddr.Address, CustomerEmailAR(pNdx), False, False, False)
        End If

        CustomerIDAR(pNdx) = pRet.Id
        CustomerSyncTokenAR(pNdx) = pRet.SyncToken
        '4/12/10
        QBGetValRN(pRet.DefaultTaxCodeRef, CustomerTaxCodeAR(pNdx), False, False)
        QBGetValRV(pRet.DefaultTaxCodeRef, CustomerTaxCodeIdAR(pNdx), False, False)
        CustomerTaxNameAR(pNdx) = CustomerTaxCodeAR(pNdx)

        ' Taxable is copied only when marked as specified, so an unset flag keeps the row's
        ' previous value.
        If (pRet.TaxableSpecified = True) Then
            QBGetVal(pRet.Taxable, CustomerTaxableAR(pNdx), False, False, False)
        End If

        QBGetVal(pRet.PreferredDeliveryMethod, CustomerDeliveryMethodAR(pNdx), False, False, False)

        If (pMarkConfirmed = True) Then
            CustomerConfirmedAR(pNdx) = True
        End If

        ' The Customer goes into a 1-based Visual Basic Collection, so Count after Add is its
        ' position, stored as the row's pointer.
        If (pAddToCOl = True And pRet Is Nothing = False) Then
            If (CustomerCollection Is Nothing = True) Then
                CustomerCollection = New Microsoft.VisualBasic.Collection
            End If
            CustomerCollection.Add(pRet)
            CustomerColPtrRel1AR(pNdx) = CustomerCollection.Count
        End If
        ' Only a new row uses up a slot, hence the increment.
        If (NewAR = False) Then
            pNdx = pNdx + 1
        End If

        AddCustomerToARFromRet = True

L0:
        If (NewAR = True) Then
            pNdx = OrigNdx
        End If
        fnDebug("Add Customer to AR from Ret Exit " & AddCustomerToARFromRet & " " & pOutReason & " ndx=" & pNdx, 5, False, True, True, False, False)
        Exit Function

' Errors return False with the message in pOutReason, and pNdx is still restored for an existing
' row.
L1:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Add Customer To AR FromRet Err=" & Ern & " " & Erd

        If (MyTesting = True) Then
            L = 0
            Stop
            If (L = 0) Then
                Resume
            End If
            If (L = 1) Then
                Resume Next
            End If
        End If
        pOutReason = Msg
        Resume L0

    End Function

End Class
