' Creates a QuickBooks time activity from loose arguments, and saves the encrypted OAuth realm
' profile to disk. The add routine first makes sure a service context exists. It then turns names
' into ids through getQBIds and an item query, and checks item, worker, duration and rate in a
' fixed order. Only when every check passes does it send the object through the shared data
' service; each failed check leaves a reason in pOutReason and returns False without calling the
' service. The profile savers serialize the shared _ippRealmOAuthProfile to XML, encrypt it with
' TheCyberKey and write the cipher text's characters as raw bytes, and saveProfileToDisk also
' remembers the chosen path in OAuthProfileFFn.
Imports QBOAPIV3VS2010.QBAPIV3Cl

Imports System.Xml.Serialization
Imports System.IO
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.ComponentModel
Imports System.Math
Imports DevDefined.OAuth.Consumer
Imports DevDefined.OAuth.Framework
Imports System.Security.Cryptography.X509Certificates
Imports System.Reflection

Imports System.Web.Configuration
Imports System.Security.Cryptography

Imports OAuthControlUI
Imports DevDefined.OAuth.Utility


Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.LinqExtender
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.Security

Partial Public Class QBAPIV3Cl
    ''' <summary>
    ''' Builds a TimeActivity in pTimeActivityAdd and adds it through TheDataService, returning True
    ''' only when the service hands back an object. Each validation failure sets pOutReason and
    ''' falls through to the common exit with False, so the checks form a sequence: item, then
    ''' exactly one of employee or vendor, then a positive duration, then a parseable rate. Ids
    ''' passed in win over names, and a name is looked up only when its id is empty.
    ''' </summary>
    Public Shared Function QBAPIdTimeActivityAddSub(ByVal pDate As Date, _
                                                ByVal pStartTime As Date, _
                                                 ByVal pEndTime As Date, _
                                                 ByVal pHours As Integer, _
                                                 ByVal pMins As Integer, _
                           Optional ByVal pBreakHrs As Integer = 0, _
                           Optional ByVal pBreakMins As Integer = 0, _
                           Optional ByVal pRatePerHr As String = "", _
                           Optional ByVal pEmployee As String = "", _
                           Optional ByVal pEmployeeId As String = "", _
                           Optional ByVal pVendor As String = "", _
                           Optional ByVal pVendorId As String = "", _
                           Optional ByVal pCustomer As String = "", _
                           Optional ByVal pCustomerId As String = "", _
                           Optional ByVal pDepartment As String = "", _
                           Optional ByRef pOutInDepartment As String = "", _
                           Optional ByVal pClass As String = "", _
                           Optional ByVal pClassId As String = "", _
                           Optional ByVal pItem As String = "", _
                           Optional ByVal pItemId As String = "", _
                           Optional ByVal pItemPayroll As String = "", _
                           Optional ByVal pItemPayrollId As String = "", _
                           Optional ByVal pBillableStatus As String = "", _
                           Optional ByVal pDesc As String = "", _
                           Optional ByVal pTaxable As Boolean = False, _
                           Optional ByRef pOutRetObj As Intuit.Ipp.Data.TimeActivity = Nothing, _
                           Optional ByRef pOutId As String = "", _
                           Optional ByRef pOutSyncToken As String = "", _
                           Optional ByRef pTimeActivityAdd As Intuit.Ipp.Data.TimeActivity = Nothing, _
                           Optional ByRef pOutReason As String = "") As Boolean


        Dim StepNo As Integer = 2
        ' All ByRef outputs are cleared first, so a caller reusing variables never sees values
        ' from an earlier call after a failure.
        pOutReason = ""
        pOutRetObj = Nothing
        pOutId = ""
        pOutSyncToken = ""


        StepNo = 4


        Dim pTerms_Code As String = "2"   'DueonReceipt
        Dim pTypeOfCredit As String = ""


        Dim pIppDataService As Intuit.Ipp.DataService.DataService
        Dim pServicecontext As Intuit.Ipp.Core.ServiceContext

        Dim pBool As Boolean = False
        Dim lRealmId, lAccessToken, lAccessTokenSecret, lConsumerKey, lConsumerSecret As String
        lRealmId = ""
        lAccessToken = ""
        lAccessTokenSecret = ""
        lConsumerKey = ""
        lConsumerSecret = ""
        pIppDataService = Nothing
        pServicecontext = Nothing

        ' A context is set up only when the shared theContext is empty. If housekeeping fails, its
        ' reason is returned with False before any object is built.
        If theContext Is Nothing Then
            If Not QBAPIHouseKeeper(lRealmId, lAccessToken, lAccessTokenSecret, lConsumerKey, lConsumerSecret, pServicecontext, pIppDataService, False, Nothing, pOutReason) Then
                Return False
            End If
        End If

        ' A fresh object is created on every call, so anything the caller passed in
        ' pTimeActivityAdd is replaced. After the call it holds the request that was sent or that
        ' failed validation.
        pTimeActivityAdd = New Intuit.Ipp.Data.TimeActivity

        ' Local copies are handed ByRef to getQBIds so its lookups fill these rather than the
        ' caller's arguments.
        Dim pCustomerId_IN, pEmployeeId_IN, pVendorId_IN, pClassId_IN, pDepartmentId_IN, pItemId_IN, pPayrollItemId_IN As String
        Dim pCustomer_IN, pEmployee_IN, pVendor_IN, pItem_IN, pClass_IN, pDepartment_IN As String

        pCustomerId_IN = pCustomerId
        pVendorId_IN = pVendorId
        pEmployeeId_IN = pEmployeeId
        pItemId_IN = pItemId
        pPayrollItemId_IN = pItemPayrollId
        pClassId_IN = pClassId
        ' The department id is read from pOutInDepartment, while pDepartment supplies only the
        ' name to look up.
        pDepartmentId_IN = pOutInDepartment

        pCustomer_IN = pCustomer
        pVendor_IN = pVendor
        pEmployee_IN = pEmployee
        pItem_IN = pItem
        pClass_IN = pClass
        pDepartment_IN = pDepartment

        ' getQBIds fills only ids that are still empty and have a name. Its reason is not
        ' captured, so a failed lookup shows up later as an empty id in the checks below.
        getQBIds(pCustomerId_IN, pVendorId_IN, pEmployeeId_IN, pItemId_IN, pClassId_IN, pDepartmentId_IN, pCustomer_IN, pVendor_IN _
                 , pEmployee_IN, pItem_IN, pClass_IN, pDepartment_IN)


        ' When pDate is unset (Date.MinValue) but a start time is given, the start time doubles as
        ' the transaction date; for example, a start at 9:00 on a given day gives that day with
        ' its 9:00 time. With neither set, no TxnDate is sent.
        If pDate > DateTime.MinValue OrElse pStartTime > DateTime.MinValue Then
            If pDate = DateTime.MinValue AndAlso pStartTime > DateTime.MinValue Then
                pDate = pStartTime
            End If
            pTimeActivityAdd.TxnDate = pDate
            pTimeActivityAdd.TxnDateSpecified = True
        End If

        ' The payroll item id is looked up by name only when no id came in. The first match from
        ' QBAPIItemQuerySub is used; no match leaves the id empty, so no PayrollItemRef is sent.
        If Not String.IsNullOrEmpty(pItemPayroll) OrElse Not String.IsNullOrEmpty(pPayrollItemId_IN) Then
            If String.IsNullOrEmpty(pPayrollItemId_IN) Then
                Dim pEntities As List(Of Intuit.Ipp.Data.Item)
                pEntities = QBAPIItemQuerySub(pItemPayroll, Nothing, "", False, CType(0, Intuit.Ipp.Data.ItemTypeEnum), Nothing, True, True, False, CType(-4, ENMatchCriterion), "", "", False, "", False, Nothing, 0, -33, CType(-3, Intuit.Ipp.Data.ItemTypeEnum), Nothing, Nothing, False, "", "", "")
                If Not pEntities Is Nothing AndAlso pEntities.Count > 0 Then
                    pPayrollItemId_IN = pEntities.Item(0).Id
                End If
            End If
        End If

        ' An item id is required; without one nothing else is set and the call ends with False.
        If String.IsNullOrEmpty(pItemId_IN) Then
            pOutReason = " Item not specified or invalid " + pItem

        Else
            pTimeActivityAdd.ItemRef = New Intuit.Ipp.Data.ReferenceType With {.Value = pItemId_IN}

            ' Exactly one of employee or vendor must resolve to an id, because NameOf and
            ' AnyIntuitObject hold a single worker reference.
            If String.IsNullOrEmpty(pEmployeeId_IN) AndAlso String.IsNullOrEmpty(pVendorId_IN) Then
                pOutReason = "No Employee or Vendor"

            ElseIf Not String.IsNullOrEmpty(pEmployeeId_IN) AndAlso Not String.IsNullOrEmpty(pVendorId_IN) Then
                pOutReason = "Both Employee and Vendor are specified"
            Else

                ' The reference carries the caller's name text alongside the resolved id.
                If String.IsNullOrEmpty(pEmployeeId_IN) = False Then
                    pTimeActivityAdd.NameOf = Intuit.Ipp.Data.TimeActivityTypeEnum.Employee
                    pTimeActivityAdd.AnyIntuitObject = New Intuit.Ipp.Data.ReferenceType With {.name = pEmployee, .Value = pEmployeeId_IN}
                End If
                If String.IsNullOrEmpty(pVendorId_IN) = False Then
                    pTimeActivityAdd.NameOf = Intuit.Ipp.Data.TimeActivityTypeEnum.Vendor
                    pTimeActivityAdd.AnyIntuitObject = New Intuit.Ipp.Data.ReferenceType With {.name = pVendor, .Value = pVendorId_IN}
                End If

                pTimeActivityAdd.NameOfSpecified = True

                ' At least one of hours or minutes must be positive. Each is sent only when
                ' positive, so pHours=0 and pMins=30 sends only Minutes=30, and negative values
                ' are dropped.
                If pHours <= 0 AndAlso pMins <= 0 Then
                    pOutReason = "Hours and Minutes missing or invalid " & pHours & " " & pMins

                Else

                    If pHours > 0 Then
                        pTimeActivityAdd.Hours = pHours
                        pTimeActivityAdd.HoursSpecified = True
                    End If
                    If pMins > 0 Then
                        pTimeActivityAdd.Minutes = pMins
                        pTimeActivityAdd.MinutesSpecified = True
                    End If

                    ' Only the first letter is checked, case-sensitively: "B" gives Billable, "N"
                    ' NotBillable and "H" HasBeenBilled. Any other non-empty text still marks the
                    ' status as specified, with the enum's default value.
                    If Not String.IsNullOrEmpty(pBillableStatus) Then
                        If pBillableStatus.StartsWith("B") Then
                            pTimeActivityAdd.BillableStatus = Intuit.Ipp.Data.BillableStatusEnum.Billable
                        ElseIf pBillableStatus.StartsWith("N") Then
                            pTimeActivityAdd.BillableStatus = Intuit.Ipp.Data.BillableStatusEnum.NotBillable
                        ElseIf pBillableStatus.StartsWith("H") Then
                            pTimeActivityAdd.BillableStatus = Intuit.Ipp.Data.BillableStatusEnum.HasBeenBilled
                        End If
                        pTimeActivityAdd.BillableStatusSpecified = True
                    End If
                    If String.IsNullOrEmpty(pCustomerId_IN) = False Then
                        pTimeActivityAdd.CustomerRef = New Intuit.Ipp.Data.ReferenceType With {.Value = pCustomerId_IN}
                    End If

                    ' Break values are always copied, but the Specified flags serialize them only
                    ' when positive, so zero breaks are left out of the request.
                    pTimeActivityAdd.BreakHours = pBreakHrs
                    pTimeActivityAdd.BreakMinutes = pBreakMins

                    pTimeActivityAdd.BreakHoursSpecified = pBreakHrs > 0
                    pTimeActivityAdd.BreakMinutesSpecified = pBreakMins > 0

                    If Not String.IsNullOrEmpty(pClassId_IN) Then
                        pTimeActivityAdd.ClassRef = New Intuit.Ipp.Data.ReferenceType
                        pTimeActivityAdd.ClassRef.Value = pClassId_IN
                    End If
                    If String.IsNullOrEmpty(pDepartmentId_IN) = False Then
                        pTimeActivityAdd.DepartmentRef = New Intuit.Ipp.Data.ReferenceType
                        pTimeActivityAdd.DepartmentRef.Value = pDepartmentId_IN
                    End If

                    pTimeActivityAdd.Description = pDesc

                    ' Times are sent only when later than the fixed cutoff, which keeps defaulted
                    ' Date.MinValue arguments out of the request.
                    If pEndTime > Convert.ToDateTime("1900-01-01") Then
                        pTimeActivityAdd.EndTime = pEndTime
                        pTimeActivityAdd.EndTimeSpecified = True
                    End If

                    If pStartTime > Convert.ToDateTime("1900-01-01") Then
                        pTimeActivityAdd.StartTime = pStartTime
                        pTimeActivityAdd.StartTimeSpecified = True
                    End If


                    'TimeActivity part of Payroll
                    pTimeActivityAdd.ItemRef = New Intuit.Ipp.Data.ReferenceType
                    ' ItemRef is rebuilt here with the same id that was set after the item check,
                    ' so the value sent is pItemId_IN either way.
                    pTimeActivityAdd.ItemRef.Value = pItemId_IN
                    If Not String.IsNullOrEmpty(pPayrollItemId_IN) Then
                        pTimeActivityAdd.PayrollItemRef = New Intuit.Ipp.Data.ReferenceType
                        pTimeActivityAdd.PayrollItemRef.Value = pPayrollItemId_IN
                    End If
                    ' The rate is required and is parsed with Decimal.TryParse under the current
                    ' culture, so "25.50" becomes 25.50 where a period is the decimal separator.
                    ' Empty or unparseable text ends with False before the service is called.
                    If String.IsNullOrEmpty(pRatePerHr) Then
                        pOutReason = "Rate missing "
                    Else
                        Dim pDec As Decimal
                        If Decimal.TryParse(pRatePerHr, pDec) = False Then
                            pOutReason = "Rate invalid " + pRatePerHr
                        Else

                            pTimeActivityAdd.HourlyRate = pDec
                            pTimeActivityAdd.HourlyRateSpecified = True

                            pTimeActivityAdd.Taxable = pTaxable

                            Try
                                ' pBool is True only when a non-null entity comes back, which is
                                ' what later allows Id and SyncToken to be read.
                                pOutRetObj = TheDataService.Add(Of Intuit.Ipp.Data.TimeActivity)(pTimeActivityAdd)
                                pBool = Not pOutRetObj Is Nothing
                            Catch ex As Exception
                                pOutReason = "AB API Time Activity Add Sub Err="
                                ' Service errors arrive wrapped, so the inner exception is checked
                                ' for IdsException. Only its message and the first inner error's
                                ' Detail are appended to the reason.
                                Dim pFMSException As Intuit.Ipp.Exception.IdsException = TryCast(ex.InnerException, Intuit.Ipp.Exception.IdsException)
                                If MyTesting Then
                                    Stop
                                End If
                                If pFMSException Is Nothing = False Then
                                    If Not pFMSException.InnerExceptions Is Nothing AndAlso Not pFMSException.InnerExceptions.Count = 0 Then
                                        pOutReason += vbCrLf + pFMSException.Message + vbCrLf + pFMSException.InnerExceptions(0).Detail
                                    End If
                                End If

                                ' The full request is serialized into the debug log so the
                                ' rejected payload can be inspected.
                                If Not pTimeActivityAdd Is Nothing Then
                                    CommonStubNew.fnDebug("Time Activity Request=" + vbCrLf + XmlSerializeObj2String(pTimeActivityAdd, "", ""), 5, False, True, True, False, False)
                                End If

                                pBool = False
                            End Try
                        End If
                    End If
                End If
            End If
        End If

        ' Id and SyncToken are copied only on success, since pOutRetObj is Nothing or unset
        ' otherwise.
        If pBool Then
            pOutId = pOutRetObj.Id
            pOutSyncToken = pOutRetObj.SyncToken
        End If
        CommonStubNew.fnDebug("AB API Time Activity Add Sub Exit " + pBool.ToString + " " + pOutReason + " Name=" + pEmployee + "/" + pVendor, 5, False, True, True, False, False)

        Return pBool

    End Function


    ''' <summary>
    ''' Resolves names to ids for six entity kinds, each through its own query routine. A lookup
    ''' runs only when the name is non-empty and the matching ByRef id is still empty, and the first
    ''' result's Id is taken. A name passed as Nothing is skipped, because VB compares Nothing as
    ''' equal to "". Results come back through the ByRef ids; the returned Boolean stays False on
    ''' every path.
    ''' </summary>
    Public Shared Function getQBIds(ByRef pOutCustomerId As String, ByRef pOutVendorId As String, ByRef pOutEmployeeId As String _
                                    , ByRef pOutItemId As String, ByRef pOutClassId As String, ByRef pOutDepartmentId As String _
                                    , Optional ByVal pCustomer As String = Nothing _
                                    , Optional ByVal pVendor As String = Nothing _
      , Optional ByVal pEmployee As String = Nothing, Optional ByVal pItem As String = Nothing, Optional ByVal pClass As String = Nothing _
      , Optional ByVal pDepartment As String = Nothing, Optional ByRef pOutReason As String = "") As Boolean

        Dim pBool As Boolean = False

        pOutReason = ""
        Dim pEntities As List(Of Intuit.Ipp.Data.Customer)
        Dim pEntities_Vend As List(Of Intuit.Ipp.Data.Vendor)
        Dim pEntities_Empl As List(Of Intuit.Ipp.Data.Employee)
        Dim pEntities_Item As List(Of Intuit.Ipp.Data.Item)
        Dim pEntities_Class As List(Of Intuit.Ipp.Data.Class)
        Dim pEntities_Department As List(Of Intuit.Ipp.Data.Department)

        ' A caller-supplied id is never overwritten. With pOutCustomerId="" a given name is
        ' queried and the first customer found is used, while pOutCustomerId="12" skips the query.
        If pCustomer <> "" AndAlso pOutCustomerId = "" Then
            pEntities = QBAPICustomerQuerySub(pCustomer, Nothing, Nothing, "", "", "")
            If Not pEntities Is Nothing AndAlso pEntities.Count > 0 Then
                pOutCustomerId = pEntities.Item(0).Id
            End If
        End If

        If pVendor <> "" AndAlso pOutVendorId = "" Then
            pEntities_Vend = QBAPIVendorQuerySub(pVendor, Nothing, "", "", "", "", "")
            If Not pEntities_Vend Is Nothing AndAlso pEntities_Vend.Count > 0 Then
                pOutVendorId = pEntities_Vend.Item(0).Id
            End If
        End If

        If pEmployee <> "" AndAlso pOutEmployeeId = "" Then
            pEntities_Empl = QBAPIEmployeeQuerySub(pEmployee, Nothing, "")
            If Not pEntities_Empl Is Nothing AndAlso pEntities_Empl.Count > 0 Then
                pOutEmployeeId = pEntities_Empl.Item(0).Id
            End If
        End If

        If pItem <> "" AndAlso pOutItemId = "" Then
            ' Uses the same item query arguments as the payroll-item lookup in
            ' QBAPIdTimeActivityAddSub, so both resolve names the same way.
            pEntities_Item = QBAPIItemQuerySub(pItem, Nothing, "", False, CType(0, Intuit.Ipp.Data.ItemTypeEnum), Nothing, True, True, False, CType(-4, ENMatchCriterion), "", "", False, "", False, Nothing, 0, -33, CType(-3, Intuit.Ipp.Data.ItemTypeEnum), Nothing, Nothing, False, "", "", "")
            If Not pEntities_Item Is Nothing AndAlso pEntities_Item.Count > 0 Then
                pOutItemId = pEntities_Item.Item(0).Id
            End If
        End If

        If pClass <> "" AndAlso pOutClassId = "" Then
            pEntities_Class = QBAPIClassQuerySub(pClass, Nothing, Nothing, "", Nothing, Nothing, Nothing, "")
            If Not pEntities_Class Is Nothing AndAlso pEntities_Class.Count > 0 Then
                pOutClassId = pEntities_Class.Item(0).Id
            End If
        End If

        If pDepartment <> "" AndAlso pOutDepartmentId = "" Then
            pEntities_Department = QBAPIDepartmentQuerySub(pDepartment, Nothing, "", "", Nothing, "")
            If Not pEntities_Department Is Nothing AndAlso pEntities_Department.Count > 0 Then
                pOutDepartmentId = pEntities_Department.Item(0).Id
            End If
        End If

        CommonStubNew.fnDebug("Get QuickBooks Ids Exit " + pBool.ToString + " " + pOutReason, 5, False, True, True, False, False)

        Return pBool
    End Function


    ''' <summary>
    ''' Returns the cached TheRestProfile when one exists. Otherwise it loads one through
    ''' RestProfile.GetRestProfile, but only while no shared context is set; it returns Nothing when
    ''' a context exists without a cached profile.
    ''' </summary>
    Public Shared Function GetMyRestProfile() As RestProfile

        If Not TheRestProfile Is Nothing Then
            Return TheRestProfile
        Else
            If theContext Is Nothing Then
                Return RestProfile.GetRestProfile
            End If
        End If

        Return Nothing

    End Function 'GetMyRestProfile

    ''' <summary>
    ''' Path precedence is pFFn, then the remembered OAuthProfileFFn, then ProdPathGlobal plus
    ''' OAuthProfileFn. The winner is stored in both CommonStubNew.TheFFn and OAuthProfileFFn, so
    ''' the next call without pFFn writes to the same file.
    ''' </summary>
    Public Shared Function saveProfileToDisk(Optional ByVal pFFn As String = "", Optional ByVal pDontSaveNameBol As Boolean = False, Optional ByRef pOutOAuthFn As String = "", Optional ByRef pOutReason As String = "") As Boolean
        pOutReason = ""
        pOutOAuthFn = ""
        CommonStubNew.TheFFn = CommonStubNew.ProdPathGlobal + OAuthProfileFn
        If pFFn <> "" Then
            CommonStubNew.TheFFn = pFFn
        ElseIf OAuthProfileFFn <> "" Then
            CommonStubNew.TheFFn = OAuthProfileFFn
        End If

        OAuthProfileFFn = CommonStubNew.TheFFn

        ' File.Create truncates an existing file before writing. Exceptions are not caught here
        ' and reach the caller after the stream is closed.
        Using stream As FileStream = File.Create(CommonStubNew.TheFFn)

            Dim serializer As XmlSerializer = New XmlSerializer(_ippRealmOAuthProfile.GetType())

            Dim pStringWriter As StringWriter = New StringWriter()
            serializer.Serialize(pStringWriter, _ippRealmOAuthProfile)

            ' The unencrypted XML is kept in _IppOauthDeEncrytedRealmProfileStr, so the shared
            ' field matches what was just written.
            _IppOauthDeEncrytedRealmProfileStr = pStringWriter.ToString

            Dim pEncryptedStr As String = StringCipher.Encrypt(pStringWriter.ToString, TheCyberKey)
            ' The cipher text is written as its in-memory UTF-16 code units, two bytes per
            ' character, so a 44-character string becomes 88 bytes with no encoding header. A
            ' reader has to rebuild the string from byte pairs the same way.
            Dim bytes(0 To pEncryptedStr.Length * 2 - 1) As Byte
            Buffer.BlockCopy(pEncryptedStr.ToCharArray(), 0, bytes, 0, bytes.Length)
            stream.Write(bytes, 0, bytes.Length)
            ' Unless pDontSaveNameBol is set, a path that does not contain "~~~" is stored in
            ' OAuthProfileFFn.
            If pDontSaveNameBol = False Then
                If CommonStubNew.TheFFn.Contains("~~~") = False Then
                    OAuthProfileFFn = CommonStubNew.TheFFn
                End If
            End If
            pOutOAuthFn = CommonStubNew.TheFFn
            ' On success, the reason carries the profile's expiration date rather than an error.
            pOutReason = "Expiration Date=" & _ippRealmOAuthProfile.expirationDateTime
            saveProfileToDisk = True
        End Using
        CommonStubNew.fnDebug("save Profile to disk " + saveProfileToDisk.ToString + " " + pOutReason + " " + pOutOAuthFn, 5, False, True, True, False, False)
    End Function 'saveProfileToDisk

    ''' <summary>
    ''' Writes the same encrypted format as saveProfileToDisk, but always to ProdPathGlobal plus
    ''' OAuthProfileFn, and without updating the remembered path, the plain-text field or the log.
    ''' </summary>
    Public Shared Sub saveProfileToDiskOld()
        Using stream As FileStream = File.Create(CommonStubNew.ProdPathGlobal + OAuthProfileFn)

            Dim serializer As XmlSerializer = New XmlSerializer(_ippRealmOAuthProfile.GetType())

            Dim pStringWriter As StringWriter = New StringWriter()
            serializer.Serialize(pStringWriter, _ippRealmOAuthProfile)


            Dim pEncryptedStr As String = StringCipher.Encrypt(pStringWriter.ToString, TheCyberKey)
            Dim bytes(0 To pEncryptedStr.Length * 2 - 1) As Byte
            Buffer.BlockCopy(pEncryptedStr.ToCharArray(), 0, bytes, 0, bytes.Length)
            stream.Write(bytes, 0, bytes.Length)
        End Using
    End Sub 'saveProfileToDiskOld

End Class 'QBAPIV3Cl
