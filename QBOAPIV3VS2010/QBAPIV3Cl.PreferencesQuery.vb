' Reads the company Preferences from QuickBooks Online through the Intuit IPP QueryService and
' keeps them in shared class state. The query function builds a query from an Id or a Name filter,
' or reads all preferences when neither is given. Only the read-all path stores the first record
' in ThePreferences, rebuilds the shared custom-field arrays and counters from its sales-form
' custom fields, and then calls WriteToDebugPreferences, which logs the settings through
' CommonStubNew.fnDebug. The filtered paths return at most one record and leave the arrays as they
' were cleared on entry. The a-prefixed helpers at the end test strings and lists for truth and
' emptiness.
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.LinqExtender
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.Core

Imports System.Collections.Generic


Partial Public Class QBAPIV3Cl

''' <summary>
''' Returns a list of Preferences, or Nothing when the read-all path throws. pOutReason is cleared
''' on entry and carries the exception message on failure. Id wins over Name when both are given.
''' The filtered paths run a second query and add only its first row, so they return zero or one
''' element. A failure there still returns the list rather than Nothing.
''' </summary>
Public Shared Function QBAPIPreferencesQuerySub(Optional pName As String = Nothing _
                                                , Optional pId As String = Nothing _
                                                , Optional ByRef pOutReason As String = ""
                                                ) As List(Of Intuit.Ipp.Data.Preferences)
        'Read one to many prefs. If no filters read all - filters are pName/pId
        ' The only realistic preferences we will fit the code to are:
        '      Preference ClassTrackingPerTxn=False
        '      Preference ClassTrackingPerTxnLine=True
        '      Preference TrackDepartments=False 
        '      Preference UseAccountNumbers=False
        '      Preference ShowLotsOfDates=True
        '      Preference Shipping=
        '      Preference CustomTxn=
        '      Preference CustomFldsCount=
        '
        '      Preference CustomFld 0= Class Special
        '      Preference CustomFld 1=Location 1
        '      Preference CustomFld 2=
        Dim qN As String = ""
        Dim outStr As String = ""
        Dim qV As String = ""
        outStr = ""

        Dim ReqId As String = pId
        Dim SqlStatement As String = Nothing
        pOutReason = ""
        Dim RtnObj As New List(Of Preferences)

        ' The counters and custom-field arrays are shared fields, reset here so each call rebuilds
        ' them from scratch. CustFldUserAR is not cleared here; it is only re-dimensioned on the
        ' read-all path.
        cfNdx = 0
        cf4Cndx = 0
        CustFld4CustAR = Nothing
        CustFldAR = Nothing
        CustFld4CustQBONameAR = Nothing
        CustFld4CustInUseAR = Nothing

        CustFld4CustQBONameAR = Nothing
        'IF YOU NEED CUSTOMER THEN DO WHAT IS DONE IN
        'http://kb.intuit.com/questions/2349493-Using-Global-Tax-Model-returns-wrong-Business-Error

        Dim service As QueryService(Of Intuit.Ipp.Data.Preferences) = New QueryService(Of Intuit.Ipp.Data.Preferences)(theContext)

        Dim o As Object = Nothing
        Dim results As Object = Nothing

        Try
            If Not String.IsNullOrEmpty(pId) Then
                ' Single quotes in the filter are escaped with a backslash, so pId a'b becomes Id
                ' = 'a\'b' and the quoted literal is not ended early. MaxResults 2 caps the reply,
                ' but only the first row is kept below.
                SqlStatement = "SELECT * FROM Preferences WHERE Id = '" & Replace(pId, "'", "\'") & "' MaxResults 2"
            ElseIf Not String.IsNullOrEmpty(pName) Then
                SqlStatement = "SELECT * FROM Preferences WHERE Name = '" & Replace(pName, "'", "\'") & "' "
                SqlStatement &= " MaxResults 2"
            ElseIf String.IsNullOrEmpty(pName) AndAlso String.IsNullOrEmpty(pId) Then
                ' With no filter the query runs here, inside the first Try, and the method returns
                ' from this branch. Only the Id and Name cases fall through to the second Try.
                SqlStatement = "SELECT * FROM Preferences  MaxResults 1000 "
                results = service.ExecuteIdsQuery(SqlStatement)
                If Not results Is Nothing Then
                    ' The untyped result is walked as an IEnumerable and each element is cast to
                    ' Preferences. A Nothing result leaves RtnObj empty.
                    For Each o In CType(results, IEnumerable)
                        RtnObj.Add(CType(o, Preferences))
                    Next
                End If

                ' When the query returns no rows, RtnObj(0) throws and the Catch below returns
                ' Nothing with the message. So the count test that follows only ever sees a
                ' non-empty list.
                ThePreferences = RtnObj(0)

                If (RtnObj IsNot Nothing AndAlso RtnObj.Count > 0) Then


                    ' An upper bound of 2 gives slots 0 to 2. After the minus one below, these
                    ' match custom fields whose names end in 1, 2 or 3.
                    Dim Indx As Integer = 2
                    ReDim CustFldUserAR(Indx)
                    ReDim CustFld4CustQBONameAR(Indx)
                    ReDim CustFld4CustInUseAR(Indx)
                    ReDim CustFld4CustAR(Indx)
                    ReDim CustFldAR(Indx)

                    'Track both the Classes and locations to see if they have valid custom fields

                    Dim i As Integer
                    Dim ii As Integer
                    Dim ItemID As String = ""
                    Dim ItemQboNo As String = ""
                    Dim ItemQBOName As String = ""
                    outStr = ""

                    Dim ItemIntVal As Integer

                    CommonStubNew.B = True
                    ' This needs at least two custom-field groups. Group 0 is only logged; group 1
                    ' fills the arrays.
                    If CommonStubNew.B AndAlso ThePreferences.SalesFormsPrefs.CustomField IsNot Nothing AndAlso ThePreferences.SalesFormsPrefs.CustomField.Length > 1 Then
                        For i = 0 To ThePreferences.SalesFormsPrefs.CustomField(0).CustomField.Length - 1
                            ItemID = ThePreferences.SalesFormsPrefs.CustomField(0).CustomField(i).AnyIntuitObject
                            ItemQboNo = ThePreferences.SalesFormsPrefs.CustomField(0).CustomField(i).DefinitionId
                            ItemQBOName = ThePreferences.SalesFormsPrefs.CustomField(0).CustomField(i).Name
                            outStr = ThePreferences.SalesFormsPrefs.CustomField(0).CustomField(i).ToString

                            ' Only the last character of the name is read. A name ending in 2
                            ' gives 2; a name ending in a letter, or an empty name, gives Val 0.
                            ItemIntVal = CInt(Val(Right(ItemQBOName, 1)))
                            ii = i
                            CommonStubNew.fnDebug("ThePrefs CustomFld (Booleans) " & ii & "=" & outStr & "/" & ItemID & "/" & ItemQboNo & "/" & ItemQBOName, 5, False, False, False, False, False)
                        Next
                        For i = 0 To ThePreferences.SalesFormsPrefs.CustomField(1).CustomField.Length - 1
                            ItemID = ThePreferences.SalesFormsPrefs.CustomField(1).CustomField(i).AnyIntuitObject
                            ItemQboNo = ThePreferences.SalesFormsPrefs.CustomField(1).CustomField(i).DefinitionId
                            ItemQBOName = ThePreferences.SalesFormsPrefs.CustomField(1).CustomField(i).Name
                            ' The slot is ItemIntVal - 1. A name ending in 0 or a non-digit gives
                            ' index -1, and one ending in 4 to 9 passes the bound of 2. Either
                            ' throws IndexOutOfRangeException, which the outer Catch turns into a
                            ' Nothing return.
                            ItemIntVal = CInt(Val(Right(ItemQBOName, 1)))
                            ' Boolean-typed fields fill no array slot, but they still advance the
                            ' counters below.
                            If ThePreferences.SalesFormsPrefs.CustomField(1).CustomField(i).Type = CustomFieldTypeEnum.BooleanType Then
                                ii = i
                            Else
                                ii = i
                                ' If the value text equals the name's own trailing digit, for
                                ' example value 2 with a name ending in 2, the name goes to
                                ' CustFld4CustQBONameAR. Any other value is stored at the same
                                ' slot in both CustFld4CustAR and CustFldAR.
                                If ItemID = CStr(ItemIntVal) Then ' integer number or string 
                                    CustFld4CustQBONameAR(ItemIntVal - 1) = ItemQBOName
                                Else
                                    CustFld4CustAR(ItemIntVal - 1) = ItemID
                                    CustFldAR(ItemIntVal - 1) = ItemID

                                End If
                            End If


                            ' Both counters rise once per group 1 entry, Boolean ones included.
                            ' After the loop each equals that group's length, because both start
                            ' at 0.
                            cf4Cndx += 1S
                            cfNdx += 1S
                            CommonStubNew.fnDebug("ThePrefs CustomFld (Strings) " & ii & "=" & outStr & "/" & ItemID & "/" & ItemQboNo & "/" & ItemQBOName, 5, False, False, False, False, False)
                        Next


                    End If


                    ' This runs only after ThePreferences is set, since the sub reads nothing but
                    ' that shared field.
                    WriteToDebugPreferences("")

                End If

                Return RtnObj
            Else
                'Pref get or object is nothing
            End If

        Catch ex As Exception
            ' Any exception from the query, the RtnObj(0) read or the custom-field parsing lands
            ' here. Callers tell this failure apart by the Nothing return.
            pOutReason = "abapi Preferences query failed " & ex.Message
            Return Nothing
        End Try


        'Objects exist so read them and add to return list
        Try
            ' FirstOrDefault keeps only the first of up to two rows. On an empty reply it gives
            ' Nothing, which is then skipped.
            Dim line As Preferences = service.ExecuteIdsQuery(SqlStatement).FirstOrDefault()
            If line IsNot Nothing Then
                RtnObj.Add(line)
            End If
        Catch ex As Exception
            ' This failure is reported with the query text, but the method still returns the empty
            ' list, not Nothing.
            pOutReason = "abapi Preferences query failed " & ex.Message & " SQL=" & SqlStatement
        End Try

        qV = ""
        ' The exit log adds the count only when the list has data, then names the realm from the
        ' shared TheRealmID.
        If Not CommonStubNew.aIsNothingOrEmpty(RtnObj, "") Then qV = " Cnt=" & RtnObj.Count
        qN = "AB API Preference Query Exit " & qV & " RealmId=" & TheRealmID
        CommonStubNew.fnDebug(qN, 5, False, True, True, False, False)

        Return RtnObj

    End Function

    ''' <summary>
    ''' Logs the cached ThePreferences one setting at a time, so it must run after ThePreferences is
    ''' assigned. pOutReason ends up holding the last handled error, or stays empty.
    ''' </summary>
    Private Shared Sub WriteToDebugPreferences(Optional ByRef pOutReason As String = "")
        Dim i As Integer
        Dim outStr As String = ""

        ' Each error jumps to MyErrorHandler, which normally resumes at the next statement. So a
        ' missing sub-object, such as a Nothing AccountingInfoPrefs, drops only that log line
        ' instead of ending the sub.
        On Error GoTo MyErrorHandler

        pOutReason = ""

        CommonStubNew.fnDebug("Preference Preferences ", 5, False, True, False, False, False)

        CommonStubNew.fnDebug("Preference ClassTrackingPerTxn=" & ThePreferences.AccountingInfoPrefs.ClassTrackingPerTxn, 5, False, False, False, False, False)
        CommonStubNew.fnDebug("Preference ClassTrackingPerTxnLine=" & ThePreferences.AccountingInfoPrefs.ClassTrackingPerTxnLine, 5, False, False, False, False, False)
        CommonStubNew.fnDebug("Preference TrackDepartments=" & ThePreferences.AccountingInfoPrefs.TrackDepartments, 5, False, False, False, False, False)
        CommonStubNew.fnDebug("Preference UseAccountNumbers=" & ThePreferences.AccountingInfoPrefs.UseAccountNumbers, 5, False, False, False, False, False)
        CommonStubNew.fnDebug("Preference AllowDeposit=" & ThePreferences.SalesFormsPrefs.AllowDeposit, 5, False, False, False, False, False)
        CommonStubNew.fnDebug("Preference AllowDiscount=" & ThePreferences.SalesFormsPrefs.AllowDiscount, 5, False, False, False, False, False)
        CommonStubNew.fnDebug("Preference AllowEstimates=" & ThePreferences.SalesFormsPrefs.AllowEstimates, 5, False, False, False, False, False)
        CommonStubNew.fnDebug("Preference AllowServiceDate=" & ThePreferences.SalesFormsPrefs.AllowServiceDate, 5, False, False, False, False, False)
        If ThePreferences.SalesFormsPrefs.DefaultItem IsNot Nothing Then
            CommonStubNew.fnDebug("Preference DefaultItem=" & ThePreferences.SalesFormsPrefs.DefaultItem.ToString, 5, False, False, False, False, False)
        Else
            CommonStubNew.fnDebug("Preference DefaultItem= is nothing", 5, False, False, False, False, False)
        End If

        CommonStubNew.fnDebug("Preference Shippping=" & ThePreferences.SalesFormsPrefs.AllowShipping, 5, False, False, False, False, False)
        CommonStubNew.fnDebug("Preference CustomTxn=" & ThePreferences.SalesFormsPrefs.CustomTxnNumbers, 5, False, False, False, False, False)
        CommonStubNew.fnDebug("Preference CustomFldsCount=" & ThePreferences.SalesFormsPrefs.CustomField.Count, 5, False, False, False, False, False)
        If ThePreferences.SalesFormsPrefs.CustomField IsNot Nothing AndAlso ThePreferences.SalesFormsPrefs.CustomField.Length > 1 Then
            ' Indices 0 to 2 are read from both groups. If a group has fewer than three entries,
            ' each missing index raises an error that the handler logs and steps past.
            For i = 0 To 2
                outStr = ThePreferences.SalesFormsPrefs.CustomField(1).CustomField(i).AnyIntuitObject & " " _
                      & ThePreferences.SalesFormsPrefs.CustomField(0).CustomField(i).AnyIntuitObject & " " _
                      & ThePreferences.SalesFormsPrefs.CustomField(0).CustomField(i).Name
                CommonStubNew.fnDebug("Preference CustomFld " & i & "=" & outStr, 5, False, False, False, False, False)
            Next
        End If

        If ThePreferences.TaxPrefs IsNot Nothing Then
            CommonStubNew.fnDebug("Preference PaySalesTax=" & ThePreferences.TaxPrefs.PaySalesTax, 5, False, False, False, False, False)
            If ThePreferences.TaxPrefs.NonTaxableSalesTaxCodeRef IsNot Nothing Then
                CommonStubNew.fnDebug("Preference NonTaxableSalesTaxCodeRef Name=" & ThePreferences.TaxPrefs.NonTaxableSalesTaxCodeRef.name, 5, False, False, False, False, False)
            End If
            If ThePreferences.TaxPrefs.NonTaxableSalesTaxCodeRef IsNot Nothing Then
                CommonStubNew.fnDebug("Preference NonTaxableSalesTaxCodeRef value=" & ThePreferences.TaxPrefs.NonTaxableSalesTaxCodeRef.value, 5, False, False, False, False, False)
            End If
            If ThePreferences.TaxPrefs.TaxableSalesTaxCodeRef IsNot Nothing Then
                CommonStubNew.fnDebug("Preference TaxableSalesTaxCodeRef Name=" & ThePreferences.TaxPrefs.TaxableSalesTaxCodeRef.name, 5, False, False, False, False, False)
            End If
            If ThePreferences.TaxPrefs.TaxableSalesTaxCodeRef IsNot Nothing Then
                CommonStubNew.fnDebug("Preference TaxableSalesTaxCodeRef value=" & ThePreferences.TaxPrefs.TaxableSalesTaxCodeRef.value, 5, False, False, False, False, False)
            End If
        Else
            CommonStubNew.fnDebug("Preference TaxPrefs is nothing", 5, False, False, False, False, False)
        End If

        If ThePreferences.VendorAndPurchasesPrefs IsNot Nothing Then
            CommonStubNew.fnDebug("Preference EnableBills=" & ThePreferences.VendorAndPurchasesPrefs.EnableBills, 5, False, False, False, False, False)
            CommonStubNew.fnDebug("Preference POCustomField=" & ThePreferences.VendorAndPurchasesPrefs.POCustomField.Count, 5, False, False, False, False, False)
            CommonStubNew.fnDebug("Preference UsingInventory=" & ThePreferences.VendorAndPurchasesPrefs.UsingInventory, 5, False, False, False, False, False)
            CommonStubNew.fnDebug("Preference UsingInventory=" & ThePreferences.VendorAndPurchasesPrefs.UsingMultiLocationInventory, 5, False, False, False, False, False)
        Else
            CommonStubNew.fnDebug("Preference TaxPrefs is nothing", 5, False, False, False, False, False)
        End If

        On Error GoTo MyErrorHandler
        CommonStubNew.fnDebug("Preference Preferences Complete,pOpen:=false)", 5, False, True, True, False, False)

        ' This logs the last handled error once more at the end. When every line succeeded,
        ' nothing is written.
        If pOutReason <> "" Then CommonStubNew.fnDebug("Write To Debug Preferences " & pOutReason, 5, False, True, True, False, False)
        Exit Sub
MyErrorHandler:
        ' The error number and text are copied into shared CommonStubNew fields, where other code
        ' can read them.
        CommonStubNew.Ern = Err.Number
        CommonStubNew.Erd = Err.Description
        pOutReason = "Write to Debug Preferences Err=" & CommonStubNew.Ern & " " & CommonStubNew.Erd
        ' Under MyTesting the debugger breaks at Stop. The next line forces L to 0, so Resume
        ' retries the statement that failed.
        If MyTesting Then
            Stop
            CommonStubNew.L = 0
            If CommonStubNew.L = 0 Then Resume
            If CommonStubNew.L = 1 Then Exit Sub
            If CommonStubNew.L2 = 2 Then Resume Next
        End If
        CommonStubNew.fnDebug(pOutReason, 5, False, False, False, False, False)
        ' Outside testing the error is logged and execution continues with the statement after the
        ' one that failed.
        Resume Next

    End Sub

    ''' <summary>
    ''' Only the first character is read, ignoring case. So "true", "Yes" and "1" give True, while
    ''' "false", "0" and an empty string give False.
    ''' </summary>
    Public Shared Function aIsTrue(pS As String) As Boolean

        Select Case UCase(Left(pS, 1))
            Case "T", "Y", "1"
                Return True
            Case Else
                Return False
        End Select

    End Function

    Public Shared Function aIsNotNil(pS As String) As Boolean
        ' The second test adds nothing to the first, so this returns False only for Nothing or an
        ' empty string and is the exact opposite of aIsNil. A string of spaces counts as having
        ' data.
        If String.IsNullOrEmpty(pS) AndAlso pS = "" Then Return False
        Return True
    End Function

    Public Shared Function aIsNil(pS As String) As Boolean

        Return String.IsNullOrEmpty(pS)

    End Function

    ''' <summary>
    ''' True only for a list that is not Nothing and holds at least one element. aHasNoData below
    ''' returns the opposite for every input.
    ''' </summary>
    Public Shared Function aHasData(pL As List(Of Object)) As Boolean

        If pL Is Nothing OrElse pL.Count <= 0 Then Return False

        Return True

    End Function

    Public Shared Function aHasNoData(pL As List(Of Object)) As Boolean

        ' Both Nothing and an empty list return True.
        If pL IsNot Nothing AndAlso pL.Count >= 1 Then Return False

        Return True

    End Function


End Class
