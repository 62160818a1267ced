' Keeps the class-wide ItemX and Vendor parallel arrays allocated and large enough for the next
' index. CheckItemXBounds allocates every ItemX array at pInitVal on first use or reset, grows
' them together with ReDim Preserve when the index reaches the upper bound, and can release them
' all. Callers such as GetItemRetFromOrType2 call it before writing a slot at ItemXndx.
' CheckVendorBounds1 and CheckVendorBounds2 apply the same scheme to the Vendor arrays indexed by
' VendorNdx, one as an instance method and one Shared. All arrays in a group are resized together,
' because writers index them with the same number. On failure, each sets pOutReason, reports
' through DoErrorsNoReturn and returns False.
Imports System.Web
Imports Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports System.Diagnostics.Process
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.Services
Imports Intuit.Ipp.DataService
Imports System.Xml.Serialization
Imports DevDefined.OAuth.Consumer
Imports DevDefined.OAuth.Framework
Imports Intuit.Ipp.Security
Imports System.Web.ApplicationServices

Partial Public Class QBAPIV3Cl




    ''' <summary>
    ''' pNew, or an unallocated ItemXNameAR, resets ItemXndx to 0 and allocates every array with
    ''' upper bound pInitVal, which is 201 slots at the default 200. The custom-field arrays get 31
    ''' rows by the same column count. Otherwise the index checked is pVal when positive, else
    ''' ItemXndx. Growth happens only once that index reaches UBound(ItemXNameAR), whose bound
    ''' stands for the whole group. Any new array must therefore be added to the allocate, grow and
    ''' release blocks alike.
    ''' </summary>
    Public Shared Function CheckItemXBounds(Optional ByRef pNew As Boolean = False, Optional ByRef pInitVal As Integer = 200, Optional ByRef pIncrVal As Integer = 100, Optional ByRef pVal As Integer = -33, Optional ByRef pForceReDim As Object = False, Optional pMakeNothing As Boolean = False, Optional ByRef pOutReason As String = "") As Boolean

        On Error Resume Next

        On Error GoTo L1

        Dim c As Integer
        Dim i3 As Integer

        i3 = ItemXndx

        If pVal > 0 Then
            i3 = pVal
        End If
        If pNew Or ItemXNameAR Is Nothing Then
            ItemXndx = 0
            c = pInitVal
            ReDim ItemXNameAR(c)
            ReDim ItemXFNAR(c)
            ReDim ItemXIDAR(c)
            ReDim ItemXSyncTokenAR(c)
            ReDim ItemXTypeStrAR(c)
            ReDim ItemXDescAR(c)
            ReDim ItemXDescPurchAR(c)
            ReDim ItemXTypeAR(c)
            ReDim ItemXTypeCodeAR(c)
            ReDim ItemXPrefVendorAR(c)
            ReDim ItemXSalesAndPurchaseAR(c)
            ReDim ItemXPriceAR(c)
            ReDim ItemXCostAR(c)
            ReDim ItemXIsDupAR(c)
            ReDim ItemXConfirmedAR(c)
            ReDim ItemXCustomFldValuesAR(30, c)
            ReDim ItemXPrefVendorAR(c)
            ReDim ItemXCustomFldNamesAR(30, c)
            ReDim ItemXPrefVendorAR(c)

            ReDim ItemXQtyOnHandDblAR(c)
            ReDim ItemXQtyOnOrderDblAR(c)
            ReDim ItemXQtyOnSalesOrderDblAR(c)
            ReDim ItemXTaxCodeAR(c)
            ReDim ItemXTaxableAR(c)
            ReDim ItemXMPNAR(c)
            ReDim ItemXConfirmedRecentAR(c)
            ReDim ItemXPickQtyDblAR(c)
            ReDim ItemXDBProdIDAR(c)
            ReDim ItemXUOMAR(c)
            ReDim ItemXUOMPOAR(c)
            ReDim ItemXUOMPOEDIAR(c)
            ReDim ItemXMICQtyDeltaThisCycleDBLAR(c)
            ReDim ItemXMICQtyDeltaThisOrderDBLAR(c)
            ReDim ItemXAccntIncomeAR(c)
            ReDim ItemXAccntCOGSExpAR(c)
            ReDim ItemXAccntAssetAR(c)
            ReDim ItemXDateTimeCreatedStrAR(c)
            ReDim ItemXDateTimeModStrAR(c)
            ReDim ItemXSKUAR(c)

        Else
            ' Example: ItemXndx 200 at bound 200 with pIncrVal 100 gives c = 300, so each array
            ' keeps its contents and ends at bound 300.
            c = i3 + pIncrVal
            If i3 >= UBound(ItemXNameAR) Or pForceReDim Then
                ' With pForceReDim, the arrays are set to exactly i3, which can shrink them, and
                ' ItemXndx is then clamped to the new bound. Example: pVal 50, pForceReDim True
                ' and ItemXndx 120 give bound 50 and ItemXndx 50, dropping entries above 50.
                If CBool(pForceReDim) Or CBool(i3 > c) Then
                    c = i3
                End If
                If Not CBool(pForceReDim) Then
                ElseIf c < ItemXndx Then
                    ItemXndx = c
                End If

                ReDim Preserve ItemXNameAR(c)
                ReDim Preserve ItemXFNAR(c)
                ReDim Preserve ItemXIDAR(c)
                ReDim Preserve ItemXSyncTokenAR(c)

                ReDim Preserve ItemXTypeStrAR(c)
                ReDim Preserve ItemXDescAR(c)
                ReDim Preserve ItemXDescPurchAR(c)
                ReDim Preserve ItemXTypeAR(c)
                ReDim Preserve ItemXTypeCodeAR(c)
                ReDim Preserve ItemXPrefVendorAR(c)
                ReDim Preserve ItemXSalesAndPurchaseAR(c)
                ReDim Preserve ItemXPriceAR(c)
                ReDim Preserve ItemXCostAR(c)
                ReDim Preserve ItemXIsDupAR(c)
                ReDim Preserve ItemXConfirmedAR(c)
                ReDim Preserve ItemXCustomFldValuesAR(30, c)
                ReDim Preserve ItemXPrefVendorAR(c)
                ReDim Preserve ItemXCustomFldNamesAR(30, c)
                ReDim Preserve ItemXPrefVendorAR(c)

                ReDim Preserve ItemXQtyOnHandDblAR(c)
                ReDim Preserve ItemXQtyOnOrderDblAR(c)
                ReDim Preserve ItemXQtyOnSalesOrderDblAR(c)
                ReDim Preserve ItemXTaxCodeAR(c)
                ReDim Preserve ItemXTaxableAR(c)
                ReDim Preserve ItemXMPNAR(c)
                ReDim Preserve ItemXConfirmedRecentAR(c)
                ReDim Preserve ItemXPickQtyDblAR(c)
                ReDim Preserve ItemXDBProdIDAR(c)
                ReDim Preserve ItemXUOMAR(c)
                ReDim Preserve ItemXUOMPOAR(c)
                ReDim Preserve ItemXUOMPOEDIAR(c)
                ReDim Preserve ItemXMICQtyDeltaThisCycleDBLAR(c)
                ReDim Preserve ItemXMICQtyDeltaThisOrderDBLAR(c)
                ReDim Preserve ItemXAccntIncomeAR(c)
                ReDim Preserve ItemXAccntCOGSExpAR(c)
                ReDim Preserve ItemXAccntAssetAR(c)
                ReDim Preserve ItemXDateTimeCreatedStrAR(c)
                ReDim Preserve ItemXDateTimeModStrAR(c)
                ReDim Preserve ItemXSKUAR(c)

            End If
        End If
        ' Runs after the steps above, so a release call still passes through allocation or growth
        ' first. Afterwards ItemXndx is 0, ThisItemNdx is -999, and the next call finds
        ' ItemXNameAR Nothing and reallocates.
        If pMakeNothing Then
            ItemXNameAR = Nothing
            ItemXFNAR = Nothing
            ItemXIDAR = Nothing
            ItemXSyncTokenAR = Nothing

            ItemXTypeStrAR = Nothing
            ItemXDescAR = Nothing
            ItemXDescPurchAR = Nothing
            ItemXTypeAR = Nothing
            ItemXTypeCodeAR = Nothing
            ItemXPrefVendorAR = Nothing
            ItemXSalesAndPurchaseAR = Nothing
            ItemXPriceAR = Nothing
            ItemXCostAR = Nothing
            ItemXIsDupAR = Nothing
            ItemXConfirmedAR = Nothing
            ItemXSKUAR = Nothing
            ItemXCustomFldValuesAR = Nothing
            ItemXPrefVendorAR = Nothing
            ItemXCustomFldNamesAR = Nothing
            ItemXPrefVendorAR = Nothing

            ItemXQtyOnHandDblAR = Nothing
            ItemXQtyOnOrderDblAR = Nothing
            ItemXQtyOnSalesOrderDblAR = Nothing
            ItemXTaxCodeAR = Nothing
            ItemXTaxableAR = Nothing
            ItemXMPNAR = Nothing
            ItemXConfirmedRecentAR = Nothing
            ItemXPickQtyDblAR = Nothing
            ItemXDBProdIDAR = Nothing
            ItemXUOMAR = Nothing
            ItemXUOMPOAR = Nothing
            ItemXUOMPOEDIAR = Nothing
            ItemXMICQtyDeltaThisCycleDBLAR = Nothing
            ItemXMICQtyDeltaThisOrderDBLAR = Nothing
            ItemXAccntIncomeAR = Nothing
            ItemXAccntCOGSExpAR = Nothing
            ItemXAccntAssetAR = Nothing
            ItemXDateTimeCreatedStrAR = Nothing
            ItemXDateTimeModStrAR = Nothing

            ThisItemNdx = -999
            ItemXndx = 0

        End If
        CheckItemXBounds = True


        Exit Function
' In testing mode, the debugger stops and the failing statement is retried. Otherwise the message
' is reported and the function ends returning False, since the result is set only on success.
L1:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Check Item X Bounds Err=" & Ern & " " & Erd
        If MyTesting Then
            Stop
            Resume
        End If
        pOutReason = Msg

        DoErrorsNoReturn(Msg, "CRITICAL" & ControlChars.Tab & ControlChars.Tab & ControlChars.Tab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)

    End Function
    ''' <summary>
    ''' Probes VendorNameAR with UBound under Resume Next. Code 9 from that probe means a fresh
    ''' allocation at pInitVal (2000), and any other nonzero code is re-raised into L1. Growth is
    ''' computed from VendorNdx: VendorNdx 2000 at bound 2000 with pIncrVal 1000 resizes to 3000. A
    ''' checked index above that, such as pVal 5000, sets the bound to 5000 instead. Unlike
    ''' CheckItemXBounds, pForceReDim here does not clamp VendorNdx.
    ''' </summary>
    Public Function CheckVendorBounds1(Optional ByRef pNew As Boolean = False, Optional ByRef pInitVal As Integer = 2000, Optional ByRef pIncrVal As Integer = 1000, Optional ByRef pVal As Integer = -33, Optional ByRef pForceReDim As Object = False, Optional ByRef pOutReason As String = "") As Boolean

        On Error Resume Next

        Dim c As Integer
        Dim i As Integer
        Dim i2 As Integer

        WhereAt = "CVB, ENTRY "

        ' This call is a probe: the error code captured next decides between allocation and
        ' growth.
        i = UBound(VendorNameAR, 1)

        Ern = Err.Number
        Erd = Err.Description

        On Error GoTo L1

        ' A nonzero code other than 9 is re-raised now that L1 is active, so it reaches the
        ' handler with its original number and description.
        If Ern <> 9 And Ern <> 0 Then

            fnDebug("Check Vendor Bounds In Line Error=" & Ern & " " & Erd, 5, False, True, True, False, False)

            Err.Raise(Ern, "Check Vendor Bounds", Erd)
        End If

        i2 = VendorNdx

        WhereAt = "CVB, i2=" & i2

        If pVal > 0 Then
            i2 = pVal
        End If
        ' pNew discards all vendor entries: VendorNdx returns to 0 and the arrays are recreated
        ' empty.
        If (pNew Or Ern = 9) Then
            VendorNdx = 0

            c = pInitVal

            WhereAt = "CVB, i2=" & i2 & "/" & Erd

            ReDim VendorNameAR(c)
            ReDim VendorIDAR(c)
            ReDim VendorCurrencyNameAR(c)
            ReDim VendorConfirmedAR(c)

            ReDim VendorDateTimeCreatedStrAR(c)
            ReDim VendorDateTimeModStrAR(c)

        Else
            c = VendorNdx + pIncrVal
            ' pForceReDim is an Object, so Or and If convert it to Boolean at run time.
            If i2 >= UBound(VendorNameAR) Or pForceReDim Then
                If pForceReDim Or i2 > c Then
                    c = i2
                End If
                WhereAt = "CVB, pForceReDim " & c
                ReDim Preserve VendorNameAR(c)
                ReDim Preserve VendorIDAR(c)
                ReDim Preserve VendorCurrencyNameAR(c)
                ReDim Preserve VendorConfirmedAR(c)

                ReDim Preserve VendorDateTimeCreatedStrAR(c)
                ReDim Preserve VendorDateTimeModStrAR(c)

            End If
        End If
        WhereAt = "CVB, Exit "

        CheckVendorBounds1 = True
L0:
        Exit Function
' In testing mode the debugger stops and retries. Otherwise Resume L0 clears the error and leaves
' through Exit Function with the result still False.
L1:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Check Vendor Bounds Err=" & Ern & " " & Erd & " " & WhereAt
        If MyTesting Then
            Stop
            Resume
        End If
        pOutReason = Msg

        DoErrorsNoReturn(Msg, "CRITICAL" & ControlChars.Tab & ControlChars.Tab & ControlChars.Tab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)

        Resume L0

    End Function
    ''' <summary>
    ''' Same steps as CheckVendorBounds1, but Shared, so it can be called without an instance. Both
    ''' work on the same VendorNdx and Vendor arrays.
    ''' </summary>
    Public Shared Function CheckVendorBounds2(Optional ByRef pNew As Boolean = False, Optional ByRef pInitVal As Integer = 2000, Optional ByRef pIncrVal As Integer = 1000, Optional ByRef pVal As Integer = -33, Optional ByRef pForceReDim As Object = False, Optional ByRef pOutReason As String = "") As Boolean

        On Error Resume Next

        Dim c As Integer
        Dim i As Integer
        Dim i2 As Integer

        WhereAt = "CVB, ENTRY "

        i = UBound(VendorNameAR, 1)

        Ern = Err.Number
        Erd = Err.Description

        On Error GoTo L1

        If Ern <> 9 And Ern <> 0 Then

            fnDebug("Check Vendor Bounds In Line Error=" & Ern & " " & Erd, 5, False, True, True, False, False)

            Err.Raise(Ern, "Check Vendor Bounds", Erd)
        End If

        i2 = VendorNdx

        WhereAt = "CVB, i2=" & i2

        If pVal > 0 Then
            i2 = pVal
        End If
        ' Code 9 from the probe reaches here with the arrays unallocated, so this branch rebuilds
        ' them whether or not pNew was passed.
        If (pNew Or Ern = 9) Then
            VendorNdx = 0

            c = pInitVal

            WhereAt = "CVB, i2=" & i2 & "/" & Erd

            ReDim VendorNameAR(c)
            ReDim VendorIDAR(c)
            ReDim VendorCurrencyNameAR(c)
            ReDim VendorConfirmedAR(c)

            ReDim VendorDateTimeCreatedStrAR(c)
            ReDim VendorDateTimeModStrAR(c)

        Else
            ' Example: VendorNdx 4000 at bound 4000 with the default increment gives bound 5000.
            ' Existing entries keep their indexes because ReDim Preserve only extends the last
            ' dimension.
            c = VendorNdx + pIncrVal
            If i2 >= UBound(VendorNameAR) Or pForceReDim Then
                If pForceReDim Or i2 > c Then
                    c = i2
                End If
                WhereAt = "CVB, pForceReDim " & c
                ReDim Preserve VendorNameAR(c)
                ReDim Preserve VendorIDAR(c)
                ReDim Preserve VendorCurrencyNameAR(c)
                ReDim Preserve VendorConfirmedAR(c)

                ReDim Preserve VendorDateTimeCreatedStrAR(c)
                ReDim Preserve VendorDateTimeModStrAR(c)

            End If
        End If
        WhereAt = "CVB, Exit "

        CheckVendorBounds2 = True
L0:
        Exit Function
' Reports like CheckVendorBounds1's handler; pOutReason receives the message including WhereAt,
' which shows how far the call got.
L1:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Check Vendor Bounds Err=" & Ern & " " & Erd & " " & WhereAt
        If MyTesting Then
            Stop
            Resume
        End If
        pOutReason = Msg

        DoErrorsNoReturn(Msg, "CRITICAL" & ControlChars.Tab & ControlChars.Tab & ControlChars.Tab & Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)

        Resume L0

    End Function

End Class
