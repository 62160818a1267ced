' Shared helpers for a partial class that works with an online accounting API: they fill an
' Employee object from loose string parameters, load a saved OAuth profile from an encrypted file,
' serialize objects to XML text or a file, and find the slot of a customer, class or payment
' method in the class's parallel cache arrays. Those arrays are kept in step, so one index reads
' the full name, name, Id and sync token of the same record. GetCustomerNdx can also query the
' service for a missing customer and add it to the arrays. Failures are reported through ByRef
' pOutReason and a sentinel return value rather than thrown.
Imports System.IO
Imports System.IO.TextReader
Imports System.Text
Imports System.ComponentModel
Imports System.Web
Imports System.Xml
Imports System.Xml.Serialization
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.Security

Partial Public Class QBAPIV3Cl

    ''' <summary>
    ''' Fills the Employee passed in from the given strings and returns True only when every step
    ''' gets through; otherwise pOutReason holds the cause. The caller owns pEmployee, and it may be
    ''' left partly filled when the function returns False. Errors go to err_Renamed, which records
    ''' the error number and text and then resumes at exit_label, so the function returns False with
    ''' the message in pOutReason.
    ''' </summary>
    Public Shared Function QBAPIEmployeeAddModCommonSub(ByRef pEmployee As Employee, pName As String _
                                                        , Optional pLName As String = Nothing _
                                             , Optional pFName As String = Nothing _
                                             , Optional pMName As String = Nothing _
                                             , Optional pTitle As String = "" _
                                             , Optional pSuffix As String = "" _
                                             , Optional pDisplayName As String = "" _
                                             , Optional pDisplayNameOnCheck As String = "" _
                                             , Optional pCompany As String = Nothing _
                                             , Optional pSSn As String = "" _
                                             , Optional pParent As String = Nothing _
                                             , Optional pParentId As String = Nothing _
                                             , Optional pPhone As String = Nothing _
                                             , Optional pPhoneAlt As String = Nothing _
                                             , Optional pPhoneMobile As String = Nothing _
                                             , Optional pFax As String = Nothing _
                                             , Optional pBAddrAR As String() = Nothing _
                                             , Optional pSAddrAR As String() = Nothing _
                                             , Optional pEmail As String = Nothing _
                                             , Optional pWeb As String = Nothing _
                                             , Optional pActive As String = Nothing _
                                             , Optional pContact As String = Nothing _
                                                , Optional pContactAlt As String = Nothing _
                                             , Optional pNotes As String = Nothing _
                                             , Optional pPaymentMethod As String = Nothing _
                                             , Optional pPaymentMethodId As String = Nothing _
                                             , Optional pTerms As String = Nothing _
                                             , Optional pTermsId As String = Nothing _
                                             , Optional pDeliveryMethod As String = Nothing _
                                             , Optional pResaleNum As String = Nothing _
                                             , Optional pAccntNo As String = Nothing _
                                             , Optional ByRef pOutReason As String = "") As Boolean


        Dim RetStr As String = Nothing
        ' Starts as False and is set True only at the end of the With block, so every early exit
        ' reports failure.
        QBAPIEmployeeAddModCommonSub = False
        On Error GoTo err_Renamed
        pOutReason = ""

        With pEmployee
            QBSetVal(.DisplayName, pName, False, False, False, True, False, "")

            .FamilyName = pLName
            .GivenName = pFName
            .MiddleName = pMName
            .Title = pTitle
            .Suffix = pSuffix

            ' Any value starting with T, Y or 1 counts as yes, compared without case; "yes" and
            ' "1" give True, and "no" gives False. An empty value leaves PrintOnCheckName
            ' untouched.
            If Not pDisplayNameOnCheck = "" Then
                CommonStubNew.B = pDisplayNameOnCheck.ToUpper.StartsWith("T") OrElse pDisplayNameOnCheck.ToUpper.StartsWith("Y") _
                    OrElse pDisplayNameOnCheck.ToUpper.StartsWith("1")
                QBGetVal(.PrintOnCheckName, CommonStubNew.B, False, False, False)
            End If

            .CompanyName = pCompany

            ' one telephone number, not a list
            Dim thetelephone As TelephoneNumber = New TelephoneNumber
            ' Each phone object is created on every call, so earlier numbers on the employee are
            ' always replaced. Left cuts each value to at most 21 characters; a 25-character value
            ' keeps its first 21.
            .PrimaryPhone = New TelephoneNumber
            .PrimaryPhone.FreeFormNumber = Left(pPhone, 21)

            .AlternatePhone = New TelephoneNumber
            .AlternatePhone.FreeFormNumber = Left(pPhoneAlt, 21)
            .Mobile = New TelephoneNumber
            .Mobile.FreeFormNumber = Left(pPhoneMobile, 21)

            .Fax = New TelephoneNumber
            .Fax.FreeFormNumber = Left(pFax, 21)
            QBSetVal(.SSN, pSSn, False, False, False, True, False, "")
            ' The address array is mapped through DoCommonAddr only when one is given; otherwise
            ' PrimaryAddr is left as it was.
            If Not (pBAddrAR Is Nothing) Then .PrimaryAddr = DoCommonAddr(pBAddrAR)
            If aIsNotNil(pWeb) Then 'FOr Emp, the .webaddr is the web addr, not a collection
                .WebAddr = New WebSiteAddress
                If Not pWeb.ToLower.StartsWith("http://") AndAlso Not pWeb.ToLower.StartsWith("https://") Then
                    pWeb = "http://" & pWeb
                End If
                .WebAddr.URI = pWeb
            End If

            Dim BillAddrPhysical As PhysicalAddress = New PhysicalAddress
            If Not String.IsNullOrEmpty(pActive) Then
                Dim TheActiveTxt As String = ""
                TheActiveTxt = pActive.ToUpper
                If TheActiveTxt.StartsWith("A") OrElse TheActiveTxt.StartsWith("Y") OrElse TheActiveTxt.StartsWith("T") Then
                    .Active = True
                ElseIf TheActiveTxt.StartsWith("I") OrElse TheActiveTxt.StartsWith("N") OrElse TheActiveTxt.StartsWith("F") Then
                    .Active = False
                Else
                    pOutReason = "Invalid Active " & pActive
                    Return False
                End If
            End If


            Dim TermTypeId As String = Nothing
            ' A supplied terms Id is used as it is, and the service is queried by name only when
            ' no Id is given. Apostrophes in the name are escaped as \' so they can sit inside the
            ' quoted query literal.
            If Not String.IsNullOrEmpty(pTerms) OrElse Not String.IsNullOrEmpty(pTermsId) Then
                TermTypeId = pTermsId
                If String.IsNullOrEmpty(TermTypeId) Then
                    WhereAt = "QBCMCS SELEECT "
                    RetStr = "SELECT * FROM Term WHERE Name = '" & pTerms.Replace("'", "\'") & "' MaxResults 1"
                    Dim TermQS As QueryService(Of Term) = New QueryService(Of Term)(theContext)

                    Dim TermRet As Term
                    WhereAt = "QBCMCS TRY TERMS RESUME"
                    TermRet = TermQS.ExecuteIdsQuery(RetStr).FirstOrDefault()
                    WhereAt = "QBCMCS TRY TERMS RESUME After"
                    ' No matching term makes the function stop here. The return value stays False
                    ' and pOutReason names the missing terms.
                    If TermRet Is Nothing Then
                        pOutReason = "Terms not found in " & AccntAp & " terms=" & pTerms
                        GoTo exit_label
                    End If
                    TermTypeId = TermRet.Id
                End If
            End If
            If Not String.IsNullOrEmpty(pEmail) Then
                Dim TheEmail As EmailAddress = New EmailAddress
                TheEmail.Address = pEmail
                .PrimaryEmailAddr = TheEmail
            End If

            QBAPIEmployeeAddModCommonSub = True
        End With
exit_label:
        ' Logged on every normal exit, whether it succeeded or failed, together with the outcome
        ' and the reason.
        Dim TheErr As String = "QBAP Employee Mod Common Sub exit " & QBAPIEmployeeAddModCommonSub & " " & pOutReason
        fnDebug(TheErr, 5, False, True, True, False, False)
        Exit Function

err_Renamed:
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "QBAP Employee Mod Common Sub Err=" & Ern & " " & Erd
        ' In testing mode the code breaks into the debugger and branches on L. A value of 0
        ' retries the failing statement, 1 returns False, and 2 continues with the next statement.
        ' Outside testing mode it always resumes at exit_label.
        If QBAPIV3Cl.MyTesting Then
            L = 0
            Debugger.Break()
            Select Case L
                Case 0
                    Resume
                Case 1
                    Return (False)
                Case 2
                    Resume Next
            End Select
        End If

        Resume exit_label

    End Function


    ''' <summary>
    ''' Loads the saved OAuth profile. It reads the file as UTF-16 text, decrypts it with
    ''' StringCipher and TheCyberKey, and deserializes the result as XML into an
    ''' IppRealmOAuthProfile. The result is Nothing on any failure, with the cause in pOutReason,
    ''' and the attempt is always logged on exit.
    ''' </summary>
    Public Function readProfileFromDisk(Optional pFFn As String = "", Optional ByRef pOutReason As String = "") As IppRealmOAuthProfile
        Dim retProfile As IppRealmOAuthProfile
        Dim TheProfileStr As String
        Dim TheErr As String
        Dim ttt As String = ""
        retProfile = Nothing

        Try
            ' The path is chosen in this order: the argument, then OAuthProfileFFn, then
            ' ProdPathGlobal joined with OAuthProfileFn when the first choice does not exist. The
            ' chosen path stays in TheFFn after the call.
            If pFFn <> "" Then
                TheFFn = pFFn
            Else
                TheFFn = OAuthProfileFFn
            End If
            If Not File.Exists(TheFFn) Then
                TheFFn = ProdPathGlobal & OAuthProfileFn
            End If

            If CBool(TheFFn = "") Then
                pOutReason = "No The FFn "
                GoTo exit_label
            End If
            If Not File.Exists(TheFFn) Then
                pOutReason = "File not found " & TheFFn
                GoTo exit_label
            End If
            ' The file must hold UTF-16 text, because it is read with Encoding.Unicode; an empty
            ' file stops the load before decryption.
            TheProfileStr = File.ReadAllText(TheFFn, System.Text.Encoding.Unicode)
            If TheProfileStr.Length = 0 Then
                pOutReason = "Profile len = 0 "
                GoTo exit_label
            End If
            TheProfileStr = StringCipher.Decrypt(TheProfileStr, TheCyberKey)

            Dim reader As TextReader = New StringReader(TheProfileStr)
            Dim ThisProfile As IppRealmOAuthProfile = New IppRealmOAuthProfile

            Dim deserializer As XmlSerializer = New XmlSerializer(ThisProfile.GetType())

            Dim SafeSettings As XmlReaderSettings = New XmlReaderSettings
            ' DTD processing is prohibited and no resolver is set, so input that carries a DTD
            ' raises an exception. The Catch below turns that into a Nothing result.
            SafeSettings.DtdProcessing = DtdProcessing.Prohibit
            SafeSettings.XmlResolver = Nothing
            retProfile = deserializer.Deserialize(XmlReader.Create(reader, SafeSettings))
        Catch ex As Exception
            ' Exceptions from reading, decrypting or deserializing end up here, and only their
            ' message is kept.
            pOutReason = ex.Message

            TheErr = "read Profile From Disk Err=" & ex.Message
            fnDebug(TheErr, 5, False, True, True, False, False)
        End Try
exit_label:

        ttt = " is nothing "
        If retProfile IsNot Nothing Then ttt = " is something "
        TheErr = "Read Profile from Disk Exit " & pOutReason & " " & TheFFn
        fnDebug(TheErr, 5, False, True, True, False, False)
        Return retProfile
    End Function
    ''' <summary>
    ''' Loads the profile from the fixed path ProdPathGlobal joined with OAuthProfileFn only, using
    ''' the same UTF-16 read, decryption and XML deserialization. It returns Nothing without any
    ''' reason or logging when the file is missing or empty, or when any step throws.
    ''' </summary>
    Public Shared Function readProfileFromDiskOld() As IppRealmOAuthProfile
        Dim TheProfileStr As String
        Try

            If Not File.Exists(ProdPathGlobal & OAuthProfileFn) Then
                Return Nothing
            End If
            TheProfileStr = File.ReadAllText(ProdPathGlobal & OAuthProfileFn, System.Text.Encoding.Unicode)
            If TheProfileStr.Length = 0 Then
                Return Nothing
            End If
            TheProfileStr = StringCipher.Decrypt(TheProfileStr, TheCyberKey)

            Dim reader As TextReader = New StringReader(TheProfileStr)
            Dim ThisProfile As IppRealmOAuthProfile = New IppRealmOAuthProfile

            Dim deserializer As XmlSerializer = New XmlSerializer(ThisProfile.GetType())

            Dim SafeSettings As XmlReaderSettings = New XmlReaderSettings
            SafeSettings.DtdProcessing = DtdProcessing.Prohibit
            SafeSettings.XmlResolver = Nothing
            Return deserializer.Deserialize(XmlReader.Create(reader, SafeSettings))
        Catch ex As Exception

            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Treats Nothing, or any object whose count is 0, as empty. Count is read late-bound, so an
    ''' object without a count member makes the call throw.
    ''' </summary>
    Public Shared Function aIsNothingOrEmptyOldCL3(pListOf As Object) As Boolean
        If pListOf Is Nothing OrElse pListOf.count = 0 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Gives the last dot-separated part of the object's ToString text; for example,
    ''' "Intuit.Ipp.Data.Customer" gives "Customer". It returns "" for Nothing and for text with no
    ''' dot.
    ''' </summary>
    Public Shared Function GetIppObjType(ByVal pObj As Object) As String
        Dim AR As String()
        Dim TheStr As String = ""
        If Not pObj Is Nothing Then
            AR = Split(pObj.ToString, ".")
            If AR.Length > 1 Then
                TheStr = AR(AR.Length - 1)
            End If
        End If
        Return TheStr
    End Function

    ''' <summary>
    ''' Writes the object as XML to pFFn through XmlSerializeObj2String and returns True. Errors go
    ''' to err_tag, which fills pOutReason and returns False, or follows the testing-mode debugger
    ''' branch.
    ''' </summary>
    Public Shared Function XMLDeb(pObj As Object, Optional pFFn As String = "Z:\Temp\XMLDeb.xml" _
                                   , Optional ByRef pOutReason As String = "") As Boolean
        Dim RetStr As String = ""
        On Error GoTo err_tag
        RetStr = XmlSerializeObj2String(pObj, pFFn)
        Return True
err_tag:
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "QXMLDeb Err=" & Ern & " " & Erd
        If QBAPIV3Cl.MyTesting Then
            L = 0
            Debugger.Break()
            Select Case L
                Case 0
                    Resume
                Case 1
                    Return (False)
                Case 2
                    Resume Next
            End Select
        End If


        Return False
    End Function
    ''' <summary>
    ''' Serializes the object to XML text with an XmlSerializer built for its runtime type, and
    ''' returns that text. When pFFn is given, it also writes the same XML to that file. For a
    ''' Nothing object it returns "" and sets pOutReason.
    ''' </summary>
    Public Shared Function XmlSerializeObj2String(ByVal pMyAddObj As Object _
                                                             , Optional pFFn As String = "" _
                                                             , Optional ByRef pOutReason As String = "") As String
        Dim WhereAt As Integer = 0
        Dim TTT As String = ""
        Dim RetStr As String = ""
        On Error GoTo err_tag
        If Not pMyAddObj Is Nothing Then
            Dim RetRecXML As XmlSerializer
            RetRecXML = New XmlSerializer(pMyAddObj.GetType())
            Dim writer2 As New StringWriter
            RetRecXML.Serialize(writer2, pMyAddObj)

            RetStr = writer2.ToString()
            ' With no file name, the text is returned at once and the file step is skipped;
            ' pOutReason then carries a note even though the result is usable.
            If pFFn = "" Then
                pOutReason = "File name is blank"
                Return RetStr
            End If
            If pFFn = "" Then

                pFFn = ProdPathGlobal & "XML.XML"
            End If
            ' The file is written by a second serializer through a StreamWriter, which replaces
            ' any existing file at that path.
            Dim writer As New StreamWriter(pFFn)
            Dim xString As XmlSerializer = New XmlSerializer(pMyAddObj.GetType())

            xString.Serialize(writer, pMyAddObj)
            writer.Close()
            RetStr = writer2.ToString()

        Else
            pOutReason = "Object is nothing "
        End If
        Return RetStr
err_tag:
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "XML Serialize Obj 2 String Sub Err=" & Ern & " " & Erd
        If MyTesting Then
            L = 0
            Debugger.Break()
            Select Case L
                Case 0
                    Resume
                Case 1
                    Return (False)
                Case 2
                    Resume Next
            End Select

        End If

        ' After an error outside testing mode, the caller gets whatever text had been built before
        ' the failure, which may be "", and pOutReason holds the error.
        Return RetStr
    End Function

    ''' <summary>
    ''' Finds a customer's index in the parallel customer arrays, by name or, when pName is blank,
    ''' by Id. It can query the service for a customer that is not cached and add that customer to
    ''' the arrays. A found index also fills pOutId and pOutSyncToken from CustomerIDAR and
    ''' CustomerSyncTokenAR. Negative results mark failure: -99888 when nothing was looked up,
    ''' -9992999 when a query found nothing to add, or the -1 from a search that failed.
    ''' </summary>
    Public Shared Function GetCustomerNdx(pName As String, Optional pDoQueryIfNotInArray As Boolean = False _
                                          , Optional pDoQueryAlways As Boolean = False _
                                          , Optional pID As String = "" _
                                          , Optional pAddToARandCol As Boolean = True _
                            , Optional ByRef pOutId As String = "" _
                            , Optional ByRef pOutSyncToken As String = "" _
                            , Optional ByRef pOutRet As Customer = Nothing,
                                          Optional ByRef pOutReason As String = "") As Integer
        GetCustomerNdx = -99888
        pOutSyncToken = ""
        pOutId = ""
        pOutRet = Nothing
        Dim i As Integer
        Dim TheErr As String = ""
        Dim TheVendorRetList As List(Of Intuit.Ipp.Data.Customer)
        Dim LL As List(Of Intuit.Ipp.Data.Customer)

        If pName = "" AndAlso pID = "" Then
            pOutReason = "Blank Name/ID " & pName & " " & pID
            GoTo exit_label
        End If

        ' Without the arrays, the lookup can go on only when a query is allowed. In that case
        ' CheckCustomerBounds is asked to build the arrays first, and its failure ends the call.
        If CustomerFNAR Is Nothing AndAlso pDoQueryIfNotInArray = False Then
            pOutReason = "Array is nothing "
            GoTo exit_label
        End If
        If CustomerFNAR Is Nothing Then
            Dim DoOptRestore As Boolean = True
            If Not CheckCustomerBounds(DoOptRestore, 500, 100, -33, False, False, pOutReason) Then
                GoTo exit_label
            End If
        End If
        ' Name matching runs in this order: exact full name, upper-cased full name, then a
        ' case-insensitive scan of the first CustomerNdx full names. The same steps then run on
        ' CustomerNameAR. By the time CustomerNameAR is searched, pName has already been
        ' upper-cased by the earlier step.
        If pName <> "" Then
            GetCustomerNdx = Array.IndexOf(CustomerFNAR, pName)
            If GetCustomerNdx < 0 Then
                GetCustomerNdx = Array.IndexOf(CustomerFNAR, UCase(pName))
            End If
            If GetCustomerNdx < 0 Then
                pName = UCase(pName)
                For i = 0 To CustomerNdx - 1
                    If pName = UCase(CustomerFNAR(i)) Then
                        GetCustomerNdx = i
                        ' A match from either case-insensitive scan jumps straight to exit_label.
                        ' The pDoQueryAlways refresh below therefore runs only for matches found
                        ' by Array.IndexOf.
                        GoTo exit_label
                    End If
                Next i
            End If

            If GetCustomerNdx < 0 Then
                GetCustomerNdx = Array.IndexOf(CustomerNameAR, pName)
            End If
            If GetCustomerNdx < 0 Then
                For i = 0 To CustomerNdx - 1
                    If pName = UCase(CustomerNameAR(i)) Then
                        GetCustomerNdx = i
                        GoTo exit_label
                    End If
                Next i
            End If
        Else
            GetCustomerNdx = Array.IndexOf(CustomerIDAR, pID)
        End If

        ' A cache miss queries the service when allowed. A returned customer is appended at
        ' CustomerNdx and then found again by its Id. If the append fails, the earlier negative
        ' index stands.
        If GetCustomerNdx < 0 AndAlso pDoQueryIfNotInArray = True Then
            ' not found, query QB
            TheVendorRetList = QBAPICustomerQuerySub(pName, pID, pOutRet, pOutId, pOutSyncToken, pOutReason)
            If pOutRet IsNot Nothing AndAlso pAddToARandCol = True Then
                ' add the new customer to the arrays
                If AddCustomerToARFromRet(pOutRet, CustomerNdx, True, Nothing, True, "", pOutReason) Then
                    GetCustomerNdx = Array.IndexOf(CustomerIDAR, pOutRet.Id)
                End If
            Else
                GetCustomerNdx = -9992999
            End If
        Else
            ' For a customer already cached, pDoQueryAlways queries the service again and writes
            ' the result over the same slot. pOutId and pOutSyncToken therefore come from the
            ' refreshed record.
            If pDoQueryAlways <> False AndAlso GetCustomerNdx > -1 Then
                ' need to get pOutID and pOutSynctoken
                LL = QBAPICustomerQuerySub(pName, pID, pOutRet, pOutId, pOutSyncToken, pOutReason)
                If aIsNothingOrEmpty(LL, "") Then
                    pOutReason = "Cound not query exiting customer " & pOutReason
                    GoTo exit_label
                End If
                ' Add the new record to the AR and collection
                If Not AddCustomerToARFromRet(pOutRet, GetCustomerNdx, True, Nothing, True, "", pOutReason) Then
                    pOutReason = "Cound not update exiting customer;s AR " & pOutReason
                    GoTo exit_label
                End If
            End If
        End If

exit_label:

        ' The Id and sync token are always read from the arrays at the final index, replacing any
        ' values the query step set.
        If GetCustomerNdx > -1 Then
            pOutId = CustomerIDAR(GetCustomerNdx)
            pOutSyncToken = CustomerSyncTokenAR(GetCustomerNdx)
        End If
        Return GetCustomerNdx
    End Function

    ''' <summary>
    ''' Looks up a class index in the parallel class arrays. With pId it only does an exact search
    ''' of ClassIDAR. With a name it tries ClassFNAR exactly, then upper-cased, then
    ''' case-insensitively, and then repeats these steps on ClassNameAR. It returns -3 for blank
    ''' input or missing arrays, and -1 when no search matches.
    ''' </summary>
    Public Shared Function GetClassNdx(pName As String, Optional pId As String = "", Optional ByRef pOutReason As String = "") As Integer
        Dim I As Integer
        Dim TheErr As String = ""
        GetClassNdx = -3

        If pName = "" AndAlso pId = "" Then
            pOutReason = "Blank Name"
            GoTo exit_label
        End If


        If ClassFNAR Is Nothing Then
            pOutReason = "Array is nothing "
            GoTo exit_label
        End If
        If pId = "" Then
            GetClassNdx = Array.IndexOf(ClassFNAR, pName)
            If GetClassNdx < 0 Then GetClassNdx = Array.IndexOf(ClassFNAR, pName.ToUpper)
            If GetClassNdx < 0 Then
                pName = UCase(pName)
                For I = 0 To ClassFNAR.Length - 1
                    If pName = UCase(ClassFNAR(I)) Then
                        GetClassNdx = I
                        GoTo exit_label
                    End If
                Next I
            End If

            If GetClassNdx < 0 Then GetClassNdx = Array.IndexOf(ClassNameAR, pName)
            If GetClassNdx < 0 Then GetClassNdx = Array.IndexOf(ClassNameAR, pName.ToUpper)
            ' This scan compares against the upper-cased pName, so it matches ClassNameAR entries
            ' whatever their case. It stops at the first hit.
            If GetClassNdx < 0 Then
                For I = 0 To ClassNameAR.Length - 1
                    If pName = UCase(ClassNameAR(I)) Then
                        GetClassNdx = I
                        Exit For
                    End If
                Next I
            End If
        Else
            GetClassNdx = Array.IndexOf(ClassIDAR, pId)

        End If


exit_label:

        Return GetClassNdx
    End Function

    ''' <summary>
    ''' Looks up a payment method by name with the same steps as the class lookup: PaymentMethodFNAR
    ''' exact, upper-cased, then case-insensitive, and then the same on PaymentMethodNameAR. It
    ''' returns -3 for a blank name or missing arrays, and -1 when no search matches.
    ''' </summary>
    Public Shared Function GetPaymentMethodNdx(pName As String, Optional ByRef pOutReason As String = "") As Integer
        Dim I As Integer
        Dim TheErr As String = ""
        GetPaymentMethodNdx = -3

        If pName = "" Then
            pOutReason = "Blank Name"
            GoTo exit_label
        End If


        If PaymentMethodFNAR Is Nothing Then
            pOutReason = "Array is nothing "
            GoTo exit_label
        End If

        GetPaymentMethodNdx = Array.IndexOf(PaymentMethodFNAR, pName)
        If GetPaymentMethodNdx < 0 Then GetPaymentMethodNdx = Array.IndexOf(PaymentMethodFNAR, pName.ToUpper)
        If GetPaymentMethodNdx < 0 Then
            pName = UCase(pName)
            For I = 0 To PaymentMethodFNAR.Length - 1
                If pName = UCase(PaymentMethodFNAR(I)) Then
                    GetPaymentMethodNdx = I
                    GoTo exit_label

                End If
            Next I
        End If

        If GetPaymentMethodNdx < 0 Then GetPaymentMethodNdx = Array.IndexOf(PaymentMethodNameAR, pName)
        If GetPaymentMethodNdx < 0 Then GetPaymentMethodNdx = Array.IndexOf(PaymentMethodNameAR, pName.ToUpper)
        If GetPaymentMethodNdx < 0 Then
            For I = 0 To PaymentMethodNameAR.Length - 1
                If pName = UCase(PaymentMethodNameAR(I)) Then
                    GetPaymentMethodNdx = I
                    Exit For
                End If
            Next I
        End If

exit_label:

        Return GetPaymentMethodNdx
    End Function

    Public Function GetVendorNdx2(pName As String, Optional pDoQueryAlways As Boolean = False, Optional pDoQueryIfNotInNdx As Boolean = True, Optional ByRef pOutReason As String = "") As Integer

    End Function

End Class
