Option Strict Off

Imports Intuit.Ipp.Data
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.DataService

Partial Public Class QBAPIV3Cl

    Public Shared Function AddToClassArrayFromObj(ByVal pClass As [Class], Optional pConfirm As Boolean = True, Optional ByRef pOutReason As String = "") As Object
        Dim WasAdded As Boolean
        Dim Dummy As Integer
        Dim tName As String = ""
        On Error GoTo L1
        '
        'make sure the Arrays are large enough - you don't want to do this inside the loop because it will slow things way down
        Dim TrueOrFalse As Boolean = False
        Dim tNewSize As Integer = 50
        Dim tLocationOfArray As Integer = 20
        Dim RetVal As Integer = -33
        Dim tDebugInfo As Boolean = False
        '
        Call CheckClassBounds(TrueOrFalse, tNewSize, tLocationOfArray, RetVal, tDebugInfo, False)
        '
        tName = pClass.FullyQualifiedName.ToUpper
        '
        'Items added here throug this func are flgged by ID if they are from QBO
        If ClassCollection Is Nothing Then ClassCollection = New Microsoft.VisualBasic.Collection
        '
        Dummy = Array.IndexOf(ClassFNAR, tName) 'This is the Full name
        If Dummy > -1 Then
            pOutReason = "Already in Array " & tName & " "
            ClassSyncTokenAR(Dummy) = pClass.SyncToken 'For Updates
            WasAdded = True
            GoTo L0
        Else
            If ClassNdx < 0 Then
            End If
            ClassNameAR(ClassNdx) = pClass.Name.ToUpper
            ClassFNAR(ClassNdx) = tName
            ClassIDAR(ClassNdx) = pClass.Id
            ClassSyncTokenAR(ClassNdx) = pClass.SyncToken 'For Updates
        End If

        If Not (ClassCollection.Contains(ClassFNAR(ClassNdx))) Then
            ClassCollection.Add(pClass, ClassFNAR(ClassNdx))
        Else
            pOutReason = pOutReason & "Class already in collection " & tName
        End If

        ClassNdx = ClassNdx + 1

        WasAdded = True
L0:
        If (WasAdded = False) OrElse (pOutReason <> "") Then
            Call fnDebug("Add Class 2 Array From Obj exit " & WasAdded & " " & pOutReason, 5, False, True, True, False, False)
        End If
        Return WasAdded
L1:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Add Class 2 Array From Obj Err=" & Ern & " " & Erd
        If MyTesting Then
            L = 0
            Stop
            If L = 0 Then Resume
            If L = 1 Then Resume Next
            If L = 2 Then Return -32
        End If
        pOutReason = Msg
        Resume L0


    End Function
    Public Shared Function AddToDepartmentArrayFromObj(ByVal pDepartment As Department, Optional pConfirm As Boolean = True, Optional ByRef pOutReason As String = "") As Boolean

        On Error GoTo L1
        Dim WasAdded As Boolean
        Dim Dummy As Integer
        Dim TrueOrFalse As Boolean = False
        Dim tNewSize As Integer = 10
        Dim tLocationOfArray As Integer = 10
        Dim RetVal As Integer = -33
        Dim tDebugInfo As Object = False
        Dim tName As String = ""
        '
        Call CheckDepartmentBounds(TrueOrFalse, tNewSize, tLocationOfArray, RetVal, tDebugInfo, False, tName)
        '
        If (DepartmentCollection Is Nothing) Then
            DepartmentCollection = New Microsoft.VisualBasic.Collection
        End If
        DepartmentNameAR(DepartmentNdx) = pDepartment.Name.ToUpper
        DepartmentFNAR(DepartmentNdx) = pDepartment.FullyQualifiedName.ToUpper
        DepartmentIDAR(DepartmentNdx) = pDepartment.Id
        DepartmentSyncTokenAR(DepartmentNdx) = pDepartment.SyncToken

        If Not DepartmentCollection.Contains(DepartmentFNAR(DepartmentNdx)) Then
            DepartmentCollection.Add(pDepartment, DepartmentFNAR(DepartmentNdx))
        Else
            pOutReason = "Department already in collection " & DepartmentFNAR(DepartmentNdx)
        End If

        DepartmentNdx = DepartmentNdx + 1

        WasAdded = True
L0:
        If (WasAdded = False) OrElse (pOutReason <> "") Then
            tName = "Add Department 2 Array From Obj exit " & WasAdded & " " & pOutReason
            Call fnDebug(tName, 5, False, True, True, False, False)
        End If
        Return WasAdded
L1:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Add Department 2 Array From Obj Err=" & Ern & " " & Erd
        If MyTesting Then
            L = 0
            Stop
            If L = 0 Then Resume
            If L = 1 Then Resume Next
            If L = 2 Then Return True
        End If
        pOutReason = Msg
        Resume L0


    End Function
    Public Shared Function QBAPIClassAddSub(pName As String, Optional ByVal pParent As String = "", Optional ByRef pOutID As String = "", Optional ByRef pOutSyncToken As String = "", Optional ByRef pOutRetObj As [Class] = Nothing, Optional ByRef pOutReason As String = "") As Boolean
        '
        'This is the Class.add version of the program This program adds a Class to QuickBooks Online
        '
        'Input Name of Class, Name of Parent Class, Bill By, which is not used because you can attach customer later
        '    Bill By means to me, How are ProJeCTS on This invoice Billed - by Job or by Customer so there is no reason to capture it here.
        '    And If it creates a DAMP error then it will take to much time to figure why it likes it and what the error really means
        'Output - pOutRetObj is the Class object returned by the service, pOutID is the ID of the Class e.g. the Class ID . pOutToken is not used but is available
        '    on QuickBooks Online data for sychronization and versioning. pOutReason is why it did not happen

        Dim tReturnBOOL As Boolean: Dim tDebugInfo As String = Nothing
        Dim CharPos As Integer = 0
        Dim tName As String
        Dim ClassAR As List(Of [Class])
        Dim sParentID As String
        Dim sParentSyncToken As String
        Dim sName As String = Nothing
        Dim tParentName As String
        Static Level As Integer

        On Error GoTo ErrorHandler
        pOutReason = ""
        pOutID = ""
        pOutSyncToken = ""
        pOutRetObj = New [Class]

        pName = Replace(Replace(pName, " :", ":"), ": ", ":")
        tName = Trim(pName)

        If pName = "" Then
            pOutReason = "Class Name Missing "
            GoTo L2
        End If
        Level = Level + 1
        sParentID = ""
        sParentSyncToken = ""
        If pName.Contains(":") = True Then
            'Need to break into 2 parts
            sAR = Split(pName, ":")
            tName = sAR.Last
            ReDim Preserve sAR(sAR.Length - 2)
            tParentName = Join(sAR, ":")

            ClassAR = QBAPIClassQuerySub(tParentName, Nothing, Nothing, "", Nothing, Nothing, Nothing, pOutReason)
            If aIsNothingOrEmpty(ClassAR, "") Then
                If QBAPIClassAddSub(tParentName, "", sParentID, sParentSyncToken, Nothing, pOutReason) = False Then
                    Level = 93
                    pOutReason = "Failed to add Class Parent Query failed Name=" & pName & "Parent=" & tParentName & " " & pOutReason
                    GoTo L2
                End If
            Else
                sParentID = ClassAR(0).Id
                sParentSyncToken = ClassAR(0).SyncToken
            End If

            pParent = tParentName
        End If

L0:
        pOutRetObj.Name = tName
        If pParent <> "" Then
            'Parent Id id tough - all parents must exist. Do a query to see if the parent exists. 
            'I use a simple Query to say that. So pParentID requires a query to get it - We pass this is as an argument to the function
            pOutRetObj.ParentRef = New ReferenceType
            With pOutRetObj.ParentRef
                QBSetVal(.name, pParent, False, False, False, True, False, "")
                .Value = sParentID
            End With
        End If

        pOutRetObj = TheDataService.Add(pOutRetObj)
        tReturnBOOL = Not (pOutRetObj Is Nothing)

        If tReturnBOOL = True Then
            pOutID = pOutRetObj.Id
            pOutSyncToken = pOutRetObj.SyncToken
            If Not AddToClassArrayFromObj(pOutRetObj, True, pOutReason) Then L = L
        End If
L2:
        Level = Level - 1
        tDebugInfo = "AB API Class Add Sub Exit " & tReturnBOOL & " " & pOutReason & " Level=" & Level

        Call fnDebug(tDebugInfo, 5, False, True, True, False, False)
        Return tReturnBOOL
ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = ("Class Add Sub Err=" & Ern & " " & Erd)
        If MyTesting = True Then
            L = 0
            Stop
            If L = 0 Then Resume
            Return tReturnBOOL
        End If
        pOutReason = "An internal error has prevented this Class add from working " & Msg

        Level = 0
        Resume L2

    End Function
    Public Shared Function QBAPIClassQuerySub(ByVal pName As String, Optional ByVal pId As String = Nothing, Optional ByRef pOutSyncToken As String = Nothing, Optional pActive As String = "", Optional ByRef pCol As Microsoft.VisualBasic.Collection = Nothing, Optional ByRef pOutRetObj As [Class] = Nothing, Optional ByRef pOutID As String = Nothing, Optional ByRef pOutReason As String = "") As List(Of [Class])
        'This does a query by QBO assigned Id or the Name the extra fields are OutID this is the same as tID not sure which I used, and pOutToken  Which is not used I am not sure what it is
        'You use the Searched values in tname and tID Obviously not both - Name will do a system query lookup the ID and then do the add. They want the ID for the Add - pName does not work - so when I do the query here to see if it is there I can deal with the name right here.
        Dim tID As String = pId
        Dim searchClass As [Class]
        Dim tReturnAR As New List(Of [Class])
        '
        Dim tSQL As String = Nothing
        Dim MaxResults As String = QBOGetLimit
        Dim tQuerySvc As QueryService(Of [Class])
        Dim boolIsActive As Object = Nothing
        Dim queryResponse As Object

        pOutReason = ""
        pOutID = ""
        pOutSyncToken = ""
        pOutRetObj = Nothing

        On Error GoTo ErrorHandler

        tQuerySvc = New QueryService(Of [Class])(theContext)

        boolIsActive = Nothing
        queryResponse = Nothing
        If (String.IsNullOrEmpty(pName) AndAlso String.IsNullOrEmpty(pId)) Then
            tSQL = "SELECT * FROM class MaxResults 1000 "
            queryResponse = tQuerySvc.ExecuteIdsQuery(tSQL)
            Call CheckClassBounds(True, 50, 20, -33, False, False) 'Use defaults
            For Each searchClass In queryResponse
                tReturnAR.Add(searchClass)
                Call CheckClassBounds(False, 50, 20, -33, False, False)
                Call AddToClassArrayFromObj(searchClass, True, pOutReason)
            Next
            Call CheckClassBounds(False, 50, 0, -33, True, False)
            Return tReturnAR
        End If

        If Not (String.IsNullOrEmpty(pId)) Then
            tSQL = "SELECT * FROM Class WHERE Id = '" & pId.Replace("'", "\'") & "' "
        Else
            If pName.Contains(":") Then
                'deal with the colon sep name pName
                tSQL = "SELECT * FROM Class WHERE FullyQualifiedName = '" & pName.Replace("'", "\'") & "' "
                MaxResults = "1"
            Else
                tSQL = "SELECT * FROM Class WHERE Name = '" & pName.Replace("'", "\'") & "' "
                MaxResults = "1"
            End If
        End If

        queryResponse = tQuerySvc.ExecuteIdsQuery(tSQL)
        For Each searchClass In queryResponse
            If Not (searchClass Is Nothing) Then
                tReturnAR.Add(searchClass)
                If pCol Is Nothing Then pCol = New Microsoft.VisualBasic.Collection
                pCol.Add(searchClass)
                If tReturnAR.Count = 1 Then
                    pOutRetObj = tReturnAR(0)
                    pOutID = pOutRetObj.Id
                    pOutSyncToken = pOutRetObj.SyncToken
                End If

            End If
        Next
L0:
        Return tReturnAR

ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = ("AB API Class Add Sub err=" & Ern & " " & Erd & vbCrLf & CommonStubNew.WhereAt)
        If MyTesting = True Then
            L = 0
            Stop
            If L = 0 Then Resume
            If L = 1 Then Resume Next
            If L = 2 Then Return Nothing
            If L = 4 Then Resume
        End If
        pOutReason = Msg
        Resume L0
    End Function

    Public Shared Function QBAPITermQuerySub(Optional ByVal pName As String = "", Optional ByVal pId As String = Nothing, Optional ByRef pOutTerm As Term = Nothing, Optional ByRef pOutReason As String = "") As List(Of Term)


        Dim tList As New List(Of Term)
        Dim sName As String = ""
        Dim Msg As String = ""

        Dim tID As String = pId
        Dim tCnt As Integer
        Dim tDebugInfo As String = ""

        Dim searchTerm As Term
        '
        Dim tSQL As String = Nothing
        Dim MaxResults As String = QBOGetLimit
        Dim tQuerySvc As QueryService(Of Term)
        Dim Ids As Object = Nothing
        Dim RetVal As Object = Nothing

        'Do we have the list already?
        If TermListOf Is Nothing Then
            TermListOf = New List(Of Term)
        End If

        tQuerySvc = New QueryService(Of Term)(theContext)
        Ids = Nothing
        RetVal = Nothing
        pOutTerm = Nothing

        Try
            If String.IsNullOrEmpty(pName) AndAlso String.IsNullOrEmpty(pId) Then
                tSQL = "SELECT * FROM Term "
                If ThisIsAWebApp Then
                    tList = RestHelper.getTermList(GetMyRestProfile)
                    Return tList
                End If
            Else
                If Not String.IsNullOrEmpty(pId) Then
                    tSQL = "SELECT * FROM Term WHERE Id = '" & pId.Replace("'", "\'") & "' "
                    MaxResults = "1"
                Else
                    If pName.Contains(":") Then
                        'deal with the colon sep name pName
                        tSQL = "SELECT * FROM Term WHERE FullyQualifiedName = '" & pName.Replace("'", "\'") & "' "
                        MaxResults = "1"
                    Else
                        tSQL = "SELECT * FROM Term WHERE Name = '" & pName.Replace("'", "\'") & "' "
                        MaxResults = "1"
                    End If
                End If
            End If
            If MaxResults <> "" Then
                tSQL = tSQL & " MaxResults " & MaxResults & " "
            End If

        Catch ex As Exception
            CommonStubNew.lblMsg_Text = CommonStubNew.lblMsg_Text & "abapi Term query failed " & ex.Message

            Return Nothing
        End Try

        Try
            Ids = tQuerySvc.ExecuteIdsQuery(tSQL)

            If Not (Ids Is Nothing) Then
                tCnt = Ids.count
                If pName = "" AndAlso pId = "" Then Call CheckTermBounds(True, tCnt, 1000, -33, False, False, pOutReason)
                For Each searchTerm In Ids
                    If Not (searchTerm Is Nothing) Then tList.Add(searchTerm)
                    If AddToTermArrayFromObj(searchTerm, True, True, pOutReason) = False Then
                        If CommonStubNew.RetB = MsgBoxResult.Cancel Then Exit Try
                    End If

                Next
            End If


        Catch ex As Exception
            pOutReason = "abapi Term query failed " & ex.Message & " SQL=" & tSQL
        End Try

        Dim tTmCnt As String = " none "
        If Not (tList Is Nothing) Then
        If tList.Count > 0 Then
            pOutTerm = tList(0)
            tTmCnt = tList.Count
        End If
        End If
        tDebugInfo = "AB API Term Query Sub Exit cnt=" & tTmCnt & " " & pOutReason
        Call CommonStubNew.fnDebug(tDebugInfo, 5, False, True, True, False, False)
        Return tList

    End Function
#Region " AB API Departments"

    Public Shared Function QBAPIDepartmentAddSub(ByVal pName As String, Optional ByVal pParent As String = "", Optional ByRef pOutID As String = "", Optional ByRef pOutSyncToken As String = "", Optional ByRef pOutRetObj As Department = Nothing, Optional ByRef pOutReason As String = "") As Boolean
        '
        'This is the Department.add version of the program This program adds a Department to QuickBooks Online
        '
        'Input Name of Department, Name of Parent Department, Bill By, which is not used because you can attach customer later
        '    Bill By means to me, How are ProJeCTS on This invoice Billed - by Job or by Customer so there is no reason to capture it here.
        '    And If it creates a DAMP error then it will take to much time to figure why it likes it and what the error really means
        'Output - pOutRetObj is the Department object returned by the service, pOutID is the ID of the Department e.g. the Department ID . pOutToken is not used but is available
        '    on QuickBooks Online data for sychronization and versioning. pOutReason is why it did not happen

        Dim tReturnBOOL As Boolean: Dim tDebugInfo As String = Nothing
        Dim CharPos As Integer = 0
        Dim tName As String
        Dim DepartmentAR As List(Of Department)
        Dim sParentID As String
        Dim sParentSyncToken As String
        Dim sName As String = Nothing
        Dim tParentName As String
        Static Level As Integer

        On Error GoTo ErrorHandler
        pOutReason = ""
        pOutID = ""
        pOutSyncToken = ""
        pOutRetObj = New Department

        pName = Replace(Replace(pName, " :", ":"), ": ", ":")
        tName = Trim(pName)

        If pName = "" Then
            pOutReason = "Department Name Missing "
            GoTo L2
        End If
        Level = Level + 1
        sParentID = ""
        sParentSyncToken = ""
        Dim DepartmentOb As Department
        If pName.Contains(":") = True Then
            'Need to break into 2 parts
            sAR = Split(pName, ":")
            tName = sAR.Last
            ReDim Preserve sAR(sAR.Length - 2)
            tParentName = Join(sAR, ":")

            DepartmentOb = Nothing
            DepartmentAR = QBAPIDepartmentQuerySub(tParentName, Nothing, "", "", DepartmentOb, pOutReason)
            If aIsNothingOrEmpty(DepartmentAR, "") Then
                DepartmentOb = Nothing
                If QBAPIDepartmentAddSub(tParentName, "", sParentID, sParentSyncToken, DepartmentOb, pOutReason) = False Then
                    Level = 93
                    pOutReason = "Failed to add Department Parent Query failed Name=" & pName & "Parent=" & tParentName & " " & pOutReason
                    GoTo L2
                End If
            Else
                sParentID = DepartmentAR(0).Id
                sParentSyncToken = DepartmentAR(0).SyncToken
            End If

            pParent = tParentName
        End If

L0:
        pOutRetObj.Name = tName
        If pParent <> "" Then
            'Parent Id id tough - all parents must exist. Do a query to see if the parent exists. 
            'I use a simple Query to say that. So pParentID requires a query to get it - We pass this is as an argument to the function
            pOutRetObj.ParentRef = New ReferenceType
            With pOutRetObj.ParentRef
                QBSetVal(.name, pParent, False, False, False, True, False, "")
                .Value = sParentID
            End With
        End If


        pOutRetObj = TheDataService.Add(pOutRetObj)
        tReturnBOOL = Not (pOutRetObj Is Nothing)

        If tReturnBOOL = True Then
            pOutID = pOutRetObj.Id
            pOutSyncToken = pOutRetObj.SyncToken
            If AddToDepartmentArrayFromObj(pOutRetObj, pOutReason:=pOutReason) = False Then L = L
        End If
L2:
        Level = Level - 1
        tDebugInfo = "AB API Department Add Sub Exit " & tReturnBOOL & " " & pOutReason & " Level=" & Level

        Call fnDebug(tDebugInfo, 5, False, True, True, False, False)
        Return tReturnBOOL
ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = ("Department Add Sub Err=" & Ern & " " & Erd)
        If MyTesting = True Then
            L = 0
            Stop
            If L = 0 Then Resume
            If L = 1 Then Return tReturnBOOL
            If L = 2 Then Resume Next
            Return tReturnBOOL
        End If
        pOutReason = "An internal error has prevented this Department add from working " & pOutReason

        Level = 0
        Resume L2
    End Function

#End Region

End Class
