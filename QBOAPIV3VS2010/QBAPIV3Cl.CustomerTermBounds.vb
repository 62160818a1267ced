' Keeps the shared parallel arrays for customers and terms big enough for the index about to be
' written. One slot per record sits at the same index in every array of a set. Each routine either
' builds fresh arrays at an initial size, grows them with ReDim Preserve when the current index
' reaches the upper bound, or forces them to an exact size. CustomerNdx and TermNdx are the
' running indexes the checks compare against. Callers are expected to call with pNew set once at
' the start, then again before writing each new slot.
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.LinqExtender
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.DataService
Imports System.Web
Imports System
Imports DevDefined.OAuth.Framework
Imports DevDefined.OAuth.Consumer
Imports DevDefined.OAuth.Storage
Imports DevDefined.OAuth
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.OleDb




Partial Public Class QBAPIV3Cl
    '=--------------------
    ' Terms record
    '=--------------------

    '=--------------------
    ' Account record
    '=--------------------

    '=---------------------------
    '| Customer record
    '=---------------------------

    Public Shared Function CheckCustomerBounds(Optional ByRef pNew As Boolean = False, Optional ByRef pInitVal As Integer = 500, Optional ByVal pIncrVal As Integer = 100, Optional ByVal pVal As Integer = -33, Optional ByVal pForceReDim As Boolean = False, Optional ByVal pMakeNothing As Boolean = False, Optional ByRef pOutReason As String = "") As Boolean
        On Error GoTo ErrorHandler
        Dim NewMax As Integer
        Dim Ndx As Integer, TempNdx As Integer
        ' The check uses the current CustomerNdx unless a non-negative pVal is passed, so callers
        ' can test a specific slot; the default -33 means "use the current index".
        Ndx = CustomerNdx
        TempNdx = CustomerNdx
        If pVal > -1 Then
            Ndx = pVal : TempNdx = pVal 'Need to do bigger than, in case lower value passed by caller
        End If
        ' A first call, or any call after pMakeNothing cleared the arrays, rebuilds every array
        ' with upper bound pInitVal (501 slots by default) and restarts CustomerNdx at 0.
        If pNew = True OrElse CustomerFNAR Is Nothing Then
            CustomerNdx = 0
            NewMax = pInitVal
            ReDim CustomerTypeAR(NewMax)
            ReDim CustomerNameAR(NewMax)
            ReDim CustomerFNAR(NewMax)
            ReDim CustomerIDAR(NewMax)
            ReDim CustomerSyncTokenAR(NewMax)
            ' Custom-field arrays keep a fixed first dimension of 30. ReDim Preserve can change
            ' only the last dimension, so the record index must be the second one.
            ReDim CustomerCustomFldValuesAR(30, NewMax)
            ReDim CustomerCustomFldNamesAR(30, NewMax)
            ReDim CustomerAccntNoAR(NewMax)
            ReDim CustomerExtLinkAR(NewMax)
            ReDim CustomerEmailAR(NewMax)
            ReDim CustomerUserNameAR(NewMax)
            ReDim CustomerColPtrRel1AR(NewMax)
            ReDim CustomerConfirmedAR(NewMax)
            ReDim CustomerTaxNameAR(NewMax)
            ReDim CustomerTaxCodeAR(NewMax)
            ReDim CustomerDateTimeCreatedStrAR(NewMax)
            ReDim CustomerDateTimeModStrAR(NewMax)
            ReDim CustomerTermsAR(NewMax)
            ReDim CustomerDeliveryMethodAR(NewMax)
            ReDim CustomerTaxableAR(NewMax)
            ReDim CustomerTaxCodeIdAR(NewMax)
        Else
            ' Normal growth adds pIncrVal once the index reaches the upper bound: index 500 with
            ' bound 500 gives a new bound of 600, keeping existing entries.
            NewMax = TempNdx + pIncrVal
            If TempNdx >= UBound(CustomerFNAR, 1) Or pForceReDim Then
                ' A forced redim sizes the arrays to exactly the given index, which can shrink
                ' them, and pulls CustomerNdx back to pVal when pVal is lower.
                If pForceReDim Or TempNdx > NewMax Then
                    If pForceReDim AndAlso pVal > -1 AndAlso pVal < CustomerNdx Then
                        CustomerNdx = pVal
                    End If
                    NewMax = TempNdx
                Else
                    ' If the computed bound would fall below the current length, it uses length
                    ' plus 5 instead, so Preserve in this path does not drop entries.
                    If NewMax < CustomerFNAR.Length - 1 Then
                        NewMax = CustomerFNAR.Length + 5 'In cases where you pass a smaller number than the current, and don't request a redim. 
                    End If
                End If
                ReDim Preserve CustomerTypeAR(NewMax)
                ReDim Preserve CustomerNameAR(NewMax)
                ReDim Preserve CustomerFNAR(NewMax)
                ReDim Preserve CustomerIDAR(NewMax)
                ReDim Preserve CustomerSyncTokenAR(NewMax)
                ReDim Preserve CustomerCustomFldValuesAR(30, NewMax)
                ReDim Preserve CustomerCustomFldNamesAR(30, NewMax)
                ReDim Preserve CustomerAccntNoAR(NewMax)
                ReDim Preserve CustomerExtLinkAR(NewMax)
                ReDim Preserve CustomerEmailAR(NewMax)
                ReDim Preserve CustomerUserNameAR(NewMax)
                ReDim Preserve CustomerColPtrRel1AR(NewMax)
                ReDim Preserve CustomerConfirmedAR(NewMax)
                ReDim Preserve CustomerTaxNameAR(NewMax)
                ReDim Preserve CustomerTaxCodeAR(NewMax)
                ReDim Preserve CustomerDateTimeCreatedStrAR(NewMax)
                ReDim Preserve CustomerDateTimeModStrAR(NewMax)
                ReDim Preserve CustomerTermsAR(NewMax)
                ReDim Preserve CustomerDeliveryMethodAR(NewMax)
                ReDim Preserve CustomerTaxableAR(NewMax)
                ReDim Preserve CustomerTaxCodeIdAR(NewMax)
            End If
        End If
        ' Releasing runs after any resize and sets ThisCustomerNdx to -999. The next call then
        ' sees CustomerFNAR as Nothing and rebuilds from pInitVal.
        If pMakeNothing Then
            CustomerTypeAR = Nothing
            CustomerNameAR = Nothing
            CustomerFNAR = Nothing
            CustomerIDAR = Nothing
            CustomerSyncTokenAR = Nothing
            CustomerCustomFldValuesAR = Nothing
            CustomerCustomFldNamesAR = Nothing
            CustomerAccntNoAR = Nothing
            CustomerExtLinkAR = Nothing
            CustomerEmailAR = Nothing
            CustomerUserNameAR = Nothing
            CustomerColPtrRel1AR = Nothing
            CustomerConfirmedAR = Nothing
            CustomerTaxNameAR = Nothing
            CustomerTaxCodeAR = Nothing
            CustomerDateTimeCreatedStrAR = Nothing
            CustomerDateTimeModStrAR = Nothing
            CustomerTermsAR = Nothing
            CustomerDeliveryMethodAR = Nothing
            CustomerNdx = 0
            ThisCustomerNdx = -999
        End If
        Return True

ErrorHandler:
        Ern = Err.Number : Erd = Err.Description : Msg = "Check Customer Bounds Err=" & Ern & " " & Erd
        ' When testing, the debugger breaks and Resume retries the failing line; otherwise the
        ' reason is set, the error dialog is shown and False is returned.
        If MyTesting Then System.Diagnostics.Debugger.Break() : Resume
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Return False
    End Function
    ''' <summary>
    ''' Instance version of the customer check. It covers the same arrays except delivery method,
    ''' taxable and tax code id, and has no release option. A forced redim here sizes to the index
    ''' without lowering CustomerNdx.
    ''' </summary>
    Function CheckCustomerBounds2(Optional ByRef pNew As Boolean = False, Optional ByRef pInitVal As Integer = 500, Optional ByVal pIncrVal As Integer = 100, Optional ByVal pVal As Integer = -33, Optional ByVal pForceReDim As Boolean = False, Optional ByRef pOutReason As String = "") As Boolean
        On Error GoTo ErrorHandler
        Dim NewMax As Integer
        Dim Ndx As Integer, TempNdx As Integer
        Ndx = CustomerNdx
        TempNdx = CustomerNdx
        If pVal > -1 Then
            Ndx = pVal : TempNdx = pVal 'Need to do bigger than, in case lower value passed by caller
        End If
        If pNew = True OrElse CustomerFNAR Is Nothing Then
            CustomerNdx = 0
            NewMax = pInitVal
            ReDim CustomerTypeAR(NewMax)
            ReDim CustomerNameAR(NewMax)
            ReDim CustomerFNAR(NewMax)
            ReDim CustomerIDAR(NewMax)
            ReDim CustomerSyncTokenAR(NewMax)
            ReDim CustomerCustomFldValuesAR(30, NewMax)
            ReDim CustomerCustomFldNamesAR(30, NewMax)
            ReDim CustomerAccntNoAR(NewMax)
            ReDim CustomerExtLinkAR(NewMax)
            ReDim CustomerEmailAR(NewMax)
            ReDim CustomerUserNameAR(NewMax)
            ReDim CustomerColPtrRel1AR(NewMax)
            ReDim CustomerConfirmedAR(NewMax)
            ReDim CustomerTaxNameAR(NewMax)
            ReDim CustomerTaxCodeAR(NewMax)
            ReDim CustomerDateTimeCreatedStrAR(NewMax)
            ReDim CustomerDateTimeModStrAR(NewMax)
            ReDim CustomerTermsAR(NewMax)
        Else
            NewMax = TempNdx + pIncrVal
            If TempNdx >= UBound(CustomerFNAR, 1) Or pForceReDim Then
                ' The arrays are set to the index itself when forced or when pIncrVal is negative
                ' enough to put the grown bound below the index; otherwise they grow by pIncrVal.
                If pForceReDim Or TempNdx > NewMax Then
                    NewMax = TempNdx
                End If


                ReDim Preserve CustomerTypeAR(NewMax)
                ReDim Preserve CustomerNameAR(NewMax)
                ReDim Preserve CustomerFNAR(NewMax)
                ReDim Preserve CustomerIDAR(NewMax)
                ReDim Preserve CustomerSyncTokenAR(NewMax)
                ReDim Preserve CustomerCustomFldValuesAR(30, NewMax)
                ReDim Preserve CustomerCustomFldNamesAR(30, NewMax)
                ReDim Preserve CustomerAccntNoAR(NewMax)
                ReDim Preserve CustomerExtLinkAR(NewMax)
                ReDim Preserve CustomerEmailAR(NewMax)
                ReDim Preserve CustomerUserNameAR(NewMax)
                ReDim Preserve CustomerColPtrRel1AR(NewMax)
                ReDim Preserve CustomerConfirmedAR(NewMax)
                ReDim Preserve CustomerTaxNameAR(NewMax)
                ReDim Preserve CustomerTaxCodeAR(NewMax)
                ReDim Preserve CustomerDateTimeCreatedStrAR(NewMax)
                ReDim Preserve CustomerDateTimeModStrAR(NewMax)
                ReDim Preserve CustomerTermsAR(NewMax)
            End If
        End If
        Return True
ErrorHandler:
        Ern = Err.Number : Erd = Err.Description : Msg = "Check Customer Bounds Err=" & Ern & " " & Erd
        If MyTesting Then System.Diagnostics.Debugger.Break() : Resume
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Return False



    End Function



    ''' <summary>
    ''' Same pattern for the term arrays, with larger defaults: upper bound 2000 at start and growth
    ''' of 1000.
    ''' </summary>
    Public Shared Function CheckTermBounds(Optional ByRef pNew As Boolean = False, Optional ByRef pInitVal As Integer = 2000, Optional ByRef pIncrVal As Integer = 1000, Optional ByRef pVal As Integer = -33, Optional ByRef pForceReDim As Object = False, Optional ByVal pMakeNothing As Boolean = False, Optional ByRef pOutReason As String = "") As Boolean
        'called once at beginning, with New set
        On Error Resume Next
        On Error GoTo ErrorHandler

        ' The term collection is created on first use, independent of the arrays, so it exists
        ' even when the arrays are being reset.
        If TermCollection Is Nothing Then
            TermCollection = New Collection
        End If
        Dim Ndx As Integer, TempNdx As Integer
        Dim NewMax As Integer
        TempNdx = TermNdx
        ' Unlike the customer check, only pVal above 0 replaces TermNdx, so passing 0 still checks
        ' the current index.
        If pVal > 0 Then
            TempNdx = pVal
        End If
        If pNew = True OrElse TermNameAR Is Nothing Then 'Initial setup
            TermNdx = 0
            NewMax = pInitVal
            ReDim TermNameAR(NewMax)
            ReDim TermIDAR(NewMax)
            ReDim TermSyncTokenAR(NewMax)
            ReDim TermConfirmedAR(NewMax)
            ReDim TermTypeStrAR(NewMax)
            ReDim TermDaysAR(NewMax)
        ElseIf pForceReDim Then
            ' With pForceReDim set, the arrays are resized to exactly TempNdx, which can shrink
            ' them, and TermNdx is lowered to pVal when pVal is smaller.
            If TempNdx >= UBound(TermNameAR, 1) OrElse pForceReDim Then
                NewMax = TempNdx + pIncrVal
                NewMax = TempNdx

                If pVal > -1 AndAlso pVal < TermNdx Then TermNdx = pVal
                ReDim Preserve TermNameAR(NewMax)
                ReDim Preserve TermIDAR(NewMax)
                ReDim Preserve TermSyncTokenAR(NewMax)
                ReDim Preserve TermConfirmedAR(NewMax)
                ReDim Preserve TermTypeStrAR(NewMax)
                ReDim Preserve TermDaysAR(NewMax)
            End If

        Else 'Must make bigger if not there or has grown to be greater than dimmed
            ' Growth only happens once the index reaches the upper bound: TermNdx 2000 with bound
            ' 2000 gives a new bound of 3000.
            If TempNdx >= UBound(TermNameAR, 1) OrElse pForceReDim Then
                NewMax = TempNdx + pIncrVal
                If pForceReDim OrElse TempNdx > NewMax Then
                    NewMax = TempNdx
                End If
                If pForceReDim AndAlso pVal < TermNdx Then
                    TermNdx = pVal
                End If


                ReDim Preserve TermNameAR(NewMax)
                ReDim Preserve TermIDAR(NewMax)
                ReDim Preserve TermSyncTokenAR(NewMax)
                ReDim Preserve TermConfirmedAR(NewMax)
                ReDim Preserve TermTypeStrAR(NewMax)
                ReDim Preserve TermDaysAR(NewMax)
            End If
        End If

        ' Releases the name, id and sync-token arrays, which makes the next call rebuild them at
        ' pInitVal, and resets TermNdx and ThisItemNdx.
        If pMakeNothing Then
            TermNameAR = Nothing
            TermIDAR = Nothing
            TermSyncTokenAR = Nothing
            ThisItemNdx = -999
            TermNdx = 0
        End If

        Return True
        Exit Function
ErrorHandler:
        Ern = Err.Number : Erd = Err.Description : Msg = "Check Item X Bounds Err=" & Ern & " " & Erd
        ' When testing, the debugger breaks and Resume retries the failing line; otherwise the
        ' reason is set, the error dialog is shown and False is returned.
        If MyTesting Then System.Diagnostics.Debugger.Break() : Resume
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Return False
    End Function

End Class
