Imports System
Imports System.Collections.Generic
Imports System.Web

Imports Intuit.Ipp.Data
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Exception

Imports System.Web.ApplicationServices

Imports System.IO

Imports DevDefined.OAuth.Consumer
Imports DevDefined.OAuth.Framework
Imports System.Security.Cryptography.X509Certificates

Partial Public Class QBAPIV3Cl
    '   --- these collections have to be module level

    ' --- communication vars

    '   --- for Tax Code ops - have to know which is the defaults
    '   ================================================================================= QBAPITaxCodeQuerySub
    '   read tax codes from qb into a list
    '   - must be called before we can decide if we have to create tax codes
    '   - a real pain, since v3 returns different tax codes depending on the country of the company
    Public Shared Function QBAPITaxCodeQuerySub(Optional ByVal pName As String = "",
                    Optional ByVal pId As String = Nothing,
                    Optional ByRef pOutReason As String = "") As List(Of TaxCode)
        Dim cnt As Integer = 0
        Dim theTaxCodes As List(Of TaxCode)
        Dim theId As String = pId       ' see if we should get one specific id
        Dim theQuery As String = Nothing
        Dim oneTaxCode As TaxCode
        Dim ndx As Integer
        Dim auntList As Object
        Dim TaxCodeResults As Object
        Dim theQueryServ As QueryService(Of TaxCode)
        Dim tmpX As String = ""
        Dim tmpY As String = ""

        QBAPITaxCodeQuerySub = New List(Of TaxCode)
        On Error GoTo L1
        theQueryServ = New QueryService(Of TaxCode)(theContext)
        TaxCodeResults = Nothing
        auntList = Nothing
        If TaxCodeAR Is Nothing Then
            ReDim TaxCodeAR(5)
            ReDim TaxCodeIDAR(5)
        End If
        If TaxCodeCollection Is Nothing Then
            TaxCodeCollection = New Collection
        End If
        ndx = 0

        fnDebug("AB API Tax Code Query Sub Entered " & pName & "/" & pId, 5, False, True, True, False, False)
        '   --- these next two are lists of items for query op
        If (String.IsNullOrEmpty(pName) AndAlso String.IsNullOrEmpty(pId)) Then
            theQuery = "SELECT * FROM TaxCode  MaxResults 1000 "
            If ThisIsAWebApp Then
                QBAPITaxCodeQuerySub = RestHelper.getTaxCodeList(GetMyRestProfile())
                Exit Function   ' all done fast
            End If
        ElseIf (Not String.IsNullOrEmpty(pId)) Then
            theQuery = "SELECT * FROM TaxCode WHERE Id = '" & pId.Replace("'", "\'") & "' MaxResults 1"
        ElseIf pName.Contains(":") Then
            theQuery = "SELECT * FROM TaxCode WHERE FullyQualifiedName = '" & pName.Replace("'", "\'") & "' MaxResults 1"
        Else
            theQuery = "SELECT * FROM TaxCode WHERE Name = '" & pName.Replace("'", "\'") & "' MaxResults 1"
        End If

        oneTaxCode = Nothing
        theTaxCodes = Nothing

        '   --- the ID version will return 1
        '   --- the NAME version will return 0 or more
        If pName <> "" OrElse pId <> "" Then            ' --------------------------- Specific Query
            '       --- next line will make the actual qb call
            oneTaxCode = theQueryServ.ExecuteIdsQuery(theQuery).FirstOrDefault()     ' <<== this is the actual qb call, executeQuery
            If Not (oneTaxCode Is Nothing) Then
                QBAPITaxCodeQuerySub.Add(oneTaxCode)
            Else
                pOutReason = "Tax Code not found " & pName & "/" & pId
            End If
        Else                                                                        ' ---------------------------- load'em all Query
            '   Note: No specific name or id, get ALL tax codes
            TaxCodeResults = theQueryServ.ExecuteIdsQuery(theQuery)      ' IntuitCollection
            If Not (TaxCodeResults Is Nothing) Then
                '       --- this just loads the tax code collection, for abUtilFindTaxCode type ops, etc
                ndx = 0
                For Each oneTaxCode In TaxCodeResults
                    ' Is this tax code active: Is Taxable: doesnt come down, smarter to check ??
                    If oneTaxCode.Active Then
                        TaxCodeCollection.Add(oneTaxCode)
                        '   - Tax Codes ar for fast discovery
                        If oneTaxCode.Name.ToUpper() = TaxCodeTaxDefault.ToUpper() Then          ' the archaic tax exempt code - assume this wont c-h-a-n-g-e
                            TaxCodeTaxDefaultNdx = ndx
                        ElseIf oneTaxCode.Name.ToUpper() = TaxCodeNonDefault.ToUpper() Then          ' the archaic non-tax code - assume this wont c-h-a-n-g-e
                            TaxCodeNonDefaultNdx = ndx
                        End If
                        If TaxCodeNdx >= TaxCodeAR.Length Then
                            ReDim Preserve TaxCodeAR(TaxCodeNdx + 5)
                            ReDim Preserve TaxCodeIDAR(TaxCodeNdx + 5)
                        End If
                        TaxCodeAR(TaxCodeNdx) = oneTaxCode.Name.ToUpper()      ' maybe "Tax" or "Non" would save a few seconds
                        TaxCodeIDAR(TaxCodeNdx) = oneTaxCode.Id

                        QBAPITaxCodeQuerySub.Add(oneTaxCode)
                        TaxCodeNdx = TaxCodeNdx + 1
                        ndx = ndx + 1
                    Else
                        cnt = cnt ' debug code - skip over the disabled tax code
                    End If
                Next
                ReDim Preserve TaxCodeAR(TaxCodeNdx)        ' drop the array down
                ReDim Preserve TaxCodeIDAR(TaxCodeNdx)
            End If
        End If

        If Not (TaxCodeAR Is Nothing) Then
            tmpY = ""
            For Each tmpX In TaxCodeAR
                tmpY = tmpY & tmpX & "|||"
            Next
        End If
        If Not (QBAPITaxCodeQuerySub Is Nothing) Then
            If QBAPITaxCodeQuerySub.Count = 0 Then
                cnt = cnt ' debug code - FUBAR file
            End If
        End If
L0:
        tmpX = " none "
        If Not (QBAPITaxCodeQuerySub Is Nothing) Then
            tmpX = " cnt=" & QBAPITaxCodeQuerySub.Count
        End If
        fnDebug("AB API Tax Code Query Sub exit " & tmpX & " ndx=" & TaxCodeNdx & " codes=" & tmpY, 5, False, True, True, False, False)
        Exit Function
        '   ------------------------------------------------------- error handler
L1:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Account Query Subt Err=" & Ern & " " & Erd
        If MyTesting Then
            If Ern = qbErrNotInVer Then Resume Next
            L = 0
            '   ---- remember this ---- on error handler ----
            Stop
            If L = 0 Then Resume
            If L = 1 Then Exit Function ' quit
            If L = 2 Then Resume Next
        End If
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg,
                             "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Resume L0        ' next stmt returns
    End Function

    '   ================================================================================= QBAPITaxRateQuerySub
    '   read tax Rate from qb into a list
    '   - must be called before we can decide if we have to create Tax Rates
    Public Shared Function QBAPITaxRateQuerySub(Optional ByVal pName As String = "",
                    Optional ByVal pId As String = Nothing,
                    Optional ByRef pOutReason As String = "") As List(Of TaxRate)
        Dim cnt As Integer = 0
        Dim theTaxRates As List(Of TaxRate)
        Dim theId As String = pId       ' see if we should get one specific id
        Dim theTopStuff As String
        Dim theQuery As String = Nothing
        Dim ndx As Integer
        Dim auntList As Object
        Dim TaxRateResults As Object
        Dim theQueryServ As QueryService(Of TaxRate)
        Dim tmpValue As String = Nothing

        QBAPITaxRateQuerySub = New List(Of TaxRate)
        On Error GoTo L2
        Dim oneTaxRate As TaxRate
        CheckTaxRateBounds(True, 10, 20, -33, False, False, pOutReason)
        theQueryServ = New QueryService(Of TaxRate)(theContext)
        TaxRateResults = Nothing
        auntList = Nothing
        If TaxRateNmAR Is Nothing Then
            CheckTaxRateBounds(False, 20, 20, -33, False, False, "")
        End If
        If TaxRateCollection Is Nothing Then
            TaxRateCollection = New Collection
        End If
        ndx = 0
        '   --- these next two are lists of items for query op
        theTopStuff = " MaxResults 1000"
        If (String.IsNullOrEmpty(pName) AndAlso String.IsNullOrEmpty(pId)) Then
            theQuery = "SELECT * FROM TaxRate "
            If ThisIsAWebApp Then
            End If
        ElseIf (Not String.IsNullOrEmpty(pId)) Then
            theQuery = "SELECT * FROM TaxRate WHERE Id = '" & pId.Replace("'", "\'") & "' "
            theTopStuff = " MaxResults 1 "
        ElseIf pName.Contains(":") Then
            theQuery = "SELECT * FROM TaxRate WHERE FullyQualifiedName = '" & pName.Replace("'", "\'") & "' "
            theTopStuff = " MaxResults 1 "
        Else
            theQuery = "SELECT * FROM TaxRate WHERE Name = '" & pName.Replace("'", "\'") & "' "
            theTopStuff = " MaxResults 1 "
        End If
        If Not (theTopStuff = "") Then
            theQuery = theQuery & theTopStuff
        End If
        oneTaxRate = Nothing
        theTaxRates = Nothing
        If TaxRateNmAR Is Nothing Then
            CheckTaxRateBounds(True, 30, 20, -33, False, False, pOutReason)
        End If
        '   --- the ID version will return 1
        '   --- the NAME version will return 0 or more
        If pName <> "" OrElse pId <> "" Then            ' --------------------------- Specific Query
            '       --- next line will make the actual qb call
            oneTaxRate = theQueryServ.ExecuteIdsQuery(theQuery).FirstOrDefault()     ' <<== this is the actual qb call, executeQuery
            If Not (oneTaxRate Is Nothing) Then
                QBAPITaxRateQuerySub.Add(oneTaxRate)
            Else
                pOutReason = "Tax Rate not found " & pName & "/" & pId
            End If
        Else                                                                        ' ---------------------------- load'em all Query
            '   Note: No specific name or id, get ALL tax rates
            TaxRateResults = theQueryServ.ExecuteIdsQuery(theQuery)      ' IntuitCollection
            If Not (TaxRateResults Is Nothing) Then
                '       --- this just loads the tax rate collection, for abUtilFindTaxRate type ops, etc
                ndx = 0
                For Each oneTaxRate In TaxRateResults
                    ' Is this tax Rate active: Is Taxable: doesnt come down, smarter to check ??
                    If oneTaxRate.Active Then
                        TaxRateCollection.Add(oneTaxRate)
                        '   - Tax Rate fast discovery
                        CheckTaxRateBounds(False, 20, 20, -33, False, False, pOutReason)
                        TaxRateNmAR(TaxRateNdx) = oneTaxRate.Name.ToUpper()      ' maybe "Tax" or "Non" would save a few seconds
                        TaxRateIdAR(TaxRateNdx) = oneTaxRate.Id
                        ' --- need to be extra careful here - it might not be a number
                        QBGetVal(oneTaxRate.RateValue, tmpValue, False, False, False)
                        If Not (tmpValue = "") Then
                            TaxRateValAR(TaxRateNdx) = tmpValue
                        End If

                        QBAPITaxRateQuerySub.Add(oneTaxRate)
                        TaxRateNdx = TaxRateNdx + 1
                        ndx = ndx + 1
                    Else
                        cnt = cnt ' debug code - skip over the disabled tax Rate
                    End If
                Next
            End If
        End If
L1:
        Exit Function
        '   ------------------------------------------------------- error handler
L2:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "AB API Tax Rate Query Sub Sub Err=" & Ern & " " & Erd
        If MyTesting Then
            If Ern = qbErrNotInVer Then Resume Next
            L = 0
            '   ---- remember this ---- on error handler ----
            Stop
            If L = 0 Then Resume
            If L = 1 Then Exit Function ' quit
            If L = 2 Then Resume Next
        End If
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg,
                             "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Resume L1        ' next stmt returns
    End Function

End Class
