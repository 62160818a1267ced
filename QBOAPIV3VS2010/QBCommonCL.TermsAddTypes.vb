' Gathers shared types and helpers for the QuickBooks Online layer. The types are enums and
' constant-holding structures for match modes, editions, email and print status text, and active
' and paid filters, plus the ResponseX record. The helpers fill customer bill and ship addresses
' through QBAPIV3Cl.DoCommonAddr, serialize any object to an XML file and read it back, load or
' save the OAuth profile shared with QBAPIV3Cl, and create standard sales terms. The four terms
' functions differ in name checks, QBOpen calls and which inputs they default. All four then
' delegate to QBAPIV3Cl.QBAPITermsAddSub with the STANDARD term type. The TargetVer2010 compile
' constant chooses which project namespace is imported.
Imports System.Runtime.InteropServices
#If TargetVer2010 Then
Imports OAuthV3ProjectVS2010
#Else
Imports OAuthV3ProjectVS2012
#End If

Partial Public Class QBCommonCL
#Region "Public Property Subs v1"





#End Region
#Region "Public Property CLS v1"
    ''' <summary>
    ''' mcNone is pinned at -4, outside the 0 to 2 range of the three match modes. mcNotSet is an
    ''' alias for it.
    ''' </summary>
    Public Enum ENMatchCriterion
        mcStartsWith
        mcContains
        mcEndsWith
        mcNone = -4
        mcNotSet = mcNone
    End Enum
    ''' <summary>
    ''' Structures holding only Const members act as named constant groups. These values are plain
    ''' integers, and no member uses 4.
    ''' </summary>
    Public Structure ENQuickBooksEdition
        Const qbeUS = 0
        Const qbeUK = 1
        Const qbeCA = 2
        Const qbeAU = 3
        Const qbeOE = 5
    End Structure
    ''' <summary>
    ''' These are text constants rather than numeric codes. PrintStatusEn below follows the same
    ''' NotSet, NeedTo, Completed pattern.
    ''' </summary>
    Public Structure EmailStatusEn
        Const NotSet = "NotSet"
        Const NeedTo = "NeedToSend"
        Const Completed = "SendComplete"
    End Structure
    Public Structure PrintStatusEn
        Const NotSet = "NotSet"
        Const NeedTo = "NeedToPrint"
        Const Completed = "PrintComplete"
    End Structure
    Public Enum ENActiveStatus
        asActiveOnly
        asAll
        asInActiveOnly
    End Enum
    ''' <summary>
    ''' enAll is an alias with the same value as psAll, which is 0.
    ''' </summary>
    Public Enum enPaidStatus
        psAll
        psPaidOnly
        psNotPaidOnly
        enAll = psAll
    End Enum
    ''' <summary>
    ''' Holds one response's status code, message and severity. Detail carries the returned entities
    ''' as a List(Of Object), beside iterator and count fields.
    ''' </summary>
    Public Structure ResponseX
        Public iteratorID As String
        Public retCount As Integer
        Public RequestID As String
        Public StatusCode As Integer
        Public StatusMessage As String
        Public StatusSeverity As String

        ' Summary:
        '     Stores list of bulk entities
        Public Detail As List(Of Object)

        Public Type As Object

        ' Summary:
        '     Stores IteratorRemainingCount Count
        Public IteratorRemaindingCOut As Integer
    End Structure


#End Region
#Region "Public Property Consts v1"
#End Region

#Region "CALLETOR v6"

#Region "Classes v1"

#Region "Public Functions v5"

    ''' <summary>
    ''' Sets a customer's BillAddr and ShipAddr from address arrays. It returns False with a reason
    ''' when the customer is Nothing, or when both arrays are Nothing or empty. Otherwise each
    ''' non-empty array is converted by QBAPIV3Cl.DoCommonAddr and the function returns True.
    ''' Example: a filled bill array and a Nothing ship array set only BillAddr and leave ShipAddr
    ''' as it was.
    ''' </summary>
    Function DoCustCommonAddr(ByRef pCustAddModObj As Intuit.Ipp.Data.Customer, pBAddrAR() As String, pSAddrAR() As String, Optional ByRef pBlanksOK As Boolean = True, Optional pReplace As Boolean = False, _
Optional pUseNameAsShipAddr1 As Boolean = False, Optional ByRef pOutReason As String = "") As Boolean

        'OUT REASON IN pOutReason

        Dim bPhone = ""
        Dim bFax = ""
        Dim bMob = ""
        bPhone = ""
        bFax = ""
        bMob = ""
        pOutReason = ""

        DoCustCommonAddr = False
        If pCustAddModObj Is Nothing Then
            pOutReason = "Add mod is nothing"
            GoTo ExitTry
        End If

        If pBAddrAR Is Nothing OrElse pBAddrAR.Length < 1 Then
            If pSAddrAR Is Nothing OrElse pSAddrAR.Length < 1 Then
                pOutReason = "No addresses "
                GoTo ExitTry
            End If
        End If

        If Not pBAddrAR Is Nothing AndAlso pBAddrAR.Length > 0 Then
            ' The new PhysicalAddress is replaced at once by DoCommonAddr's result, so the stored
            ' address is whatever that call returns.
            pCustAddModObj.BillAddr = New Intuit.Ipp.Data.PhysicalAddress
            pCustAddModObj.BillAddr = QBAPIV3Cl.DoCommonAddr(pBAddrAR)
        End If
        If Not pSAddrAR Is Nothing AndAlso pSAddrAR.Length > 0 Then
            pCustAddModObj.ShipAddr = New Intuit.Ipp.Data.PhysicalAddress
            pCustAddModObj.ShipAddr = QBAPIV3Cl.DoCommonAddr(pSAddrAR)
        End If
        DoCustCommonAddr = True


' The failure and success paths both log the outcome here before returning.
ExitTry:
        fnDebug("Do Cust Common Addr exit " & DoCustCommonAddr & " " & pOutReason, 5, False, True, True, False, False)
        Exit Function


Er:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Do Cust Common Addr Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        If Ern = 438 Then Resume Next
        DoErrorsNoReturnStd(Msg, "CRITICAL", "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Resume ExitTry
    End Function

    Function XmlSerializeObj(ByVal pMyAddObj As Object, Optional pFFn As String = "") As String
        Dim obj As Object = Nothing
        Dim pOutReason As String = ""
        XmlSerializeObj = ""
        ' With no path given, the file goes to CLXML.XML under ProdPath. An existing file is
        ' overwritten.
        If pFFn = "" Then pFFn = ProdPath & "CLXML.XML"

        ' A Nothing object returns an empty string and writes no file.
        If pMyAddObj Is Nothing Then Exit Function
        Dim file As New System.IO.StreamWriter(pFFn)
        ' The serializer is built from the runtime type, so the actual class of pMyAddObj, not
        ' Object, decides the XML shape.
        Dim writer As New System.Xml.Serialization.XmlSerializer(pMyAddObj.GetType())
        writer.Serialize(file, pMyAddObj)
        ' The writer is closed before the read so its buffered text reaches the disk and the read
        ' sees the whole document. There is no handler, so exceptions raise to the caller.
        file.Close()
        XmlSerializeObj = System.IO.File.ReadAllText(pFFn)


    End Function

    Function aIsNotNil(pS As String) As Boolean
        ' Whitespace counts as present: " " returns True. Only Nothing and "" return False.
        Return Not String.IsNullOrEmpty(pS)
    End Function

    Sub LoadIppOauthCopyFromDisk(Optional ByVal pFFN As String = "", Optional ByRef pOutReason As String = "") '65

        ' The loaded profile is stored both here and in QBAPIV3Cl, so both code paths use the
        ' profile read from pFFN. pOutReason carries readProfileFromDisk's reason back to the
        ' caller.
        _IppRealmOAuthProfile = readProfileFromDisk(pFFN, pOutReason)
        QBAPIV3Cl._ippRealmOAuthProfile = _IppRealmOAuthProfile

    End Sub


    Sub saveProfileToDiskOld() '65
        ' File.Create replaces any existing profile file, and Using disposes the stream when done.
        Using datasource As System.IO.FileStream = System.IO.File.Create(ProdPath & QBAPIV3Cl.OAuthProfileFn)
            Dim serializer As New System.Xml.Serialization.XmlSerializer(_IppRealmOAuthProfile.GetType())
            Dim textWriter As New System.IO.StringWriter
            serializer.Serialize(textWriter, _IppRealmOAuthProfile)
            ' The profile is serialized to an XML string and then encrypted with StringCipher
            ' before it is written.
            Dim x As String = StringCipher.Encrypt(textWriter.ToString(), TheCyberKey)
            ' Buffer.BlockCopy copies the raw UTF-16 code units, two bytes per character, with no
            ' encoding header. A 10-character cipher string therefore writes 20 bytes.
            Dim bytes(x.Length * 2 - 1) As Byte
            Buffer.BlockCopy(x.ToCharArray(), 0, bytes, 0, bytes.Length)
            datasource.Write(bytes, 0, bytes.Length)
        End Using
    End Sub

    Function readProfileFromDisk(Optional ByVal pFFn As String = "", Optional ByRef pOutReason As String = "") As IppRealmOAuthProfile '38
        ' ProdPathGlobal is set from ProdPath before aQB.readProfileFromDisk runs. The result and
        ' pOutReason come straight from that call.
        ProdPathGlobal = ProdPath
        Return aQB.readProfileFromDisk(pFFn, pOutReason)
    End Function

    ''' <summary>
    ''' Creates a STANDARD sales term through QBAPIV3Cl.QBAPITermsAddSub and returns its Boolean
    ''' result. The outputs are reset and QBOpen is called first. Blank due days and discount days
    ''' become "0", and because both are ByRef the caller's variables change too. pDiscPct is passed
    ''' as given.
    ''' </summary>
    Function StandardTermsAddSub3(ByRef pName As String, Optional ByRef pDueDays As String = "0", Optional ByRef pDiscDays As String = "", Optional ByRef pDiscPct As String = "", Optional ByRef pOutRetObj As Object = Nothing, Optional ByRef pOutListID As String = "", Optional ByRef pOutEditSequence As String = "", Optional ByRef pOutReason As String = "") As Boolean
        '"Net15","15","0","0"
        'Returns
        'Success -1
        'Failure 0
        'DO NOT READ INFO OUT OF THE INTEGERS - USE THE pOutRetObj
        Dim rID As Integer = 0
        Dim objsPerReq As Integer = 0
        Dim counter As Integer = 0
        Dim CountVeue As Integer = 0

        Dim bPhone = ""
        Dim bFax = ""
        Dim bMob = ""

        On Error GoTo Er
        pOutReason = ""
        pOutRetObj = Nothing
        pOutListID = ""

        QBOpen("", True, False, "", False, True, "XML", "")

        If pDiscDays = "" Then pDiscDays = "0"

        If pDueDays = "" Then pDueDays = "0"

        StandardTermsAddSub3 = QBAPIV3Cl.QBAPITermsAddSub(pName, "STANDARD", Intuit.Ipp.Data.SalesTermTypeEnum.STANDARD, pDueDays, pDiscDays, pDiscPct, pOutRetObj, pOutListID, pOutEditSequence, pOutReason)

ExitTry:
        fnDebug("Stand Terms Add Sub Exit " & StandardTermsAddSub3 & " " & pOutReason, 5, False, True, True, False, False)
        Exit Function
' In test mode, the debugger stops and Resume retries. An error equal to qbErrNotInVer resumes at
' the statement after the one that failed. Any other error sets pOutReason and shows the dialog,
' and a Cancel reply writes a cancel notice to formMainlblMsgText. The function then leaves
' through ExitTry and returns False unless a result was already assigned.
Er:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Stand Terms Add Sub err=" & Ern & " " & Erd & vbCrLf & WhereAt
        If MyTesting Then Stop : Resume
        If Err.Number = qbErrNotInVer Then Resume Next
        pOutReason = Msg
        DoErrorsNoReturnStd(Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
        If RetB = MsgBoxResult.Cancel Then
            formMainlblMsgText = ("Operation Canceled (STAS1231)")
        End If
        If MyTesting Then Stop : Resume
        Resume ExitTry

    End Function

    ''' <summary>
    ''' Returns False with "No name " when the name is empty. A name such as "Net15" with no due
    ''' days supplies them: Mid from the fourth character gives "15", and Val gives 15. "Net 30"
    ''' gives 30 because Val skips spaces. "Net" alone, or "NetX" where Val gives 0, leaves due days
    ''' blank, and they then default to "0". Parameters are ByVal here, so the caller's values stay
    ''' unchanged. This version does not call QBOpen and passes no edit sequence.
    ''' </summary>
    Function StandardTermsAddSub(pName As String, Optional pDueDays As String = "", Optional pDiscDays As String = "", Optional pDiscPct As String = "", Optional ByRef pOutRetObj As Intuit.Ipp.Data.Term = Nothing, Optional ByRef pOutListID As String = Nothing, Optional ByRef pOutReason As String = "") As Boolean
        '"Net15","15","0","0"
        'Returns
        'Success -1
        'Failure 0
        'DO NOT READ INFO OUT OF THE INTEGERS - USE THE pOutRetObj
        Dim rID As Integer = 0
        Dim objsPerReq As Integer = 0
        Dim counter As Integer = 0
        Dim CountVeue As Integer = 0

        Dim bPhone = ""
        Dim bFax = ""
        Dim bMob = ""

        On Error GoTo Er
        pOutRetObj = Nothing
        pOutListID = ""
        pOutReason = ""

        If pName = "" Then
            pOutReason = "No name "
            GoTo ExitTry
        End If

        If pName.ToUpper.StartsWith("NET") AndAlso Len(pName) > 3 AndAlso pDueDays = "" Then
            rID = Val(Mid(pName, 4))
            If rID > 0 Then
                pDueDays = rID
            End If
        End If

        If pDiscDays = "" Then pDiscDays = "0"

        If pDueDays = "" Then pDueDays = "0"

        StandardTermsAddSub = QBAPIV3Cl.QBAPITermsAddSub(pName, "STANDARD", Intuit.Ipp.Data.SalesTermTypeEnum.STANDARD, pDueDays, pDiscDays, pDiscPct, pOutRetObj, pOutListID, , pOutReason)

ExitTry:
        Exit Function
' Errors are shown without setting pOutReason. GoTo ExitTry then returns False unless the helper's
' result was already stored.
Er:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Terms Add Sub err=" & Ern & " " & Erd & vbCrLf & WhereAt
        If MyTesting Then Stop : Resume
        If Err.Number = qbErrNotInVer Then Resume Next
        DoErrorsNoReturnStd(Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
        If MyTesting Then Stop : Resume
        GoTo ExitTry

    End Function

    ''' <summary>
    ''' Follows the same flow as StandardTermsAddSub3 but defaults nothing. Empty due days or
    ''' discount days reach QBAPIV3Cl.QBAPITermsAddSub as empty strings, and nothing is parsed from
    ''' the name.
    ''' </summary>
    Function StandardTermsAddSub2(ByRef pName As String, Optional ByRef pDueDays As String = "", Optional ByRef pDiscDays As String = "", Optional ByRef pDiscPct As String = "", Optional ByRef pOutRetObj As Object = Nothing, Optional ByRef pOutListID As String = "", Optional ByRef pOutEditSequence As String = "", Optional ByRef pOutReason As String = "") As Boolean
        '"Net15","15","0","0"
        'Returns
        'Success -1
        'Failure 0
        'DO NOT READ INFO OUT OF THE INTEGERS - USE THE pOutRetObj
        Dim rID As Integer = 0
        Dim objsPerReq As Integer = 0
        Dim counter As Integer = 0
        Dim CountVeue As Integer = 0

        Dim bPhone = ""
        Dim bFax = ""
        Dim bMob = ""

        On Error GoTo Er
        pOutReason = ""
        pOutRetObj = Nothing
        pOutListID = ""

        QBOpen("", True, False, "", False, True, "XML", "")

        StandardTermsAddSub2 = QBAPIV3Cl.QBAPITermsAddSub(pName, "STANDARD", Intuit.Ipp.Data.SalesTermTypeEnum.STANDARD, pDueDays, pDiscDays, pDiscPct, pOutRetObj, pOutListID, pOutEditSequence, pOutReason)

ExitTry:
        fnDebug("Stand Terms Add Sub Exit " & StandardTermsAddSub2 & " " & pOutReason, 5, False, True, True, False, False)
        Exit Function
Er:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Stand Terms Add Sub err=" & Ern & " " & Erd & vbCrLf & WhereAt
        If MyTesting Then Stop : Resume
        If Err.Number = qbErrNotInVer Then Resume Next
        pOutReason = Msg
        DoErrorsNoReturnStd(Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
        If RetB = MsgBoxResult.Cancel Then
            formMainlblMsgText = ("Operation Canceled (STAS1231)")
        End If
        If MyTesting Then Stop : Resume
        Resume ExitTry

    End Function


    ''' <summary>
    ''' Checks the name, calls QBOpen and parses due days from a NetN name as StandardTermsAddSub
    ''' does. Only discount days default to "0". Due days stay blank when the name gives none, as
    ''' with "Net0" or "Monthly", and are passed on blank. pOutEditSequence is handed through to the
    ''' helper.
    ''' </summary>
    Function TermsAddSub(pName As String, Optional pDueDays As String = "", Optional pDiscDays As String = "", Optional pDiscPct As String = "", Optional ByRef pOutRetObj As Intuit.Ipp.Data.Term = Nothing, Optional ByRef pOutListID As String = Nothing, Optional ByRef pOutEditSequence As String = Nothing, Optional ByRef pOutReason As String = "") As Boolean
        '"Net15","15","0","0"
        'Returns
        'Success -1
        'Failure 0
        'DO NOT READ INFO OUT OF THE INTEGERS - USE THE pOutRetObj
        Dim rID As Integer = 0
        Dim objsPerReq As Integer = 0
        Dim counter As Integer = 0
        Dim CountVeue As Integer = 0

        Dim bPhone = ""
        Dim bFax = ""
        Dim bMob = ""

        On Error GoTo Er
        pOutRetObj = Nothing
        pOutListID = ""
        pOutReason = ""

        If pName = "" Then
            pOutReason = "No name "
            GoTo ExitTry
        End If

        QBOpen("", True, False, "", False, True, "XML", "")

        If pName.ToUpper.StartsWith("NET") AndAlso Len(pName) > 3 AndAlso pDueDays = "" Then
            rID = Val(Mid(pName, 4))
            If rID > 0 Then
                pDueDays = rID
            End If
        End If

        If pDiscDays = "" Then pDiscDays = "0"

        TermsAddSub = QBAPIV3Cl.QBAPITermsAddSub(pName, "STANDARD", Intuit.Ipp.Data.SalesTermTypeEnum.STANDARD, pDueDays, pDiscDays, pDiscPct, pOutRetObj, pOutListID, pOutEditSequence, pOutReason)

ExitTry:
        Exit Function
Er:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Terms Add Sub err=" & Ern & " " & Erd & vbCrLf & WhereAt
        If MyTesting Then Stop : Resume
        If Err.Number = qbErrNotInVer Then Resume Next
        DoErrorsNoReturnStd(Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
        If MyTesting Then Stop : Resume
        GoTo ExitTry

    End Function

#End Region


#End Region

#End Region

End Class
