' Builds one QuickBooks Online journal entry line from loosely typed caller values and appends it
' to the caller's line list. The amount is parsed and stored unsigned. The account, class,
' department and name (customer, vendor or employee) are each resolved to an id, either taken from
' the caller or looked up through the class's lookup helpers. A failed check or lookup leaves
' pLineAR unchanged and explains why in pOutReason. Runtime errors go to the handler at the end,
' which outside testing logs the outcome and returns False.
Option Strict Off
Imports System.Web
Imports System.Web.HttpUtility

Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.QueryFilter

Imports System.Web.HttpContext

Partial Public Class QBAPIV3Cl

#Region "inits and shutdown"

#End Region

    ''' <summary>
    ''' pOutInAccntID works both ways: an id given by the caller skips the account query, and an id
    ''' found by the query is written back so the caller can reuse it for later lines.
    ''' </summary>
    Shared Function QBAPIJournalEntryLineAddSub(ByRef journalEntry As JournalEntry, ByRef pLineAR As List(Of Intuit.Ipp.Data.Line), ByVal pAmt As String,
                                                ByVal pPostingType As PostingTypeEnum,
                                Optional pAccnt As String = Nothing, Optional ByRef pOutInAccntID As String = Nothing,
                                Optional pTxnDate As String = Nothing, Optional pDocNum As String = Nothing,
                                Optional pName As String = Nothing, Optional pNameId As String = Nothing, Optional pNameTypeStr As String = Nothing, Optional pDesc As String = Nothing,
                                Optional pClass As String = Nothing, Optional pClassId As String = Nothing,
                                Optional pDepartment As String = Nothing, Optional pDepartmentId As String = Nothing,
                                Optional pTaxCode As String = Nothing, Optional pTaxCodeId As String = Nothing,
                                    Optional pAllowZero As Boolean = False,
                                    Optional pDoLineTest As Boolean = False,
                                Optional ByRef pOutReason As String = "") As Boolean

        ' add a journal entry line to the list of pLineAR
        ' pAmt is + or -
        ' if pDepartment or Id given then pClass must also be given
        ' if pName or nameId then nameTypeStr is required
        ' pInAccntID is the caller given acct Id to use NOT to look up (saves time).

        Dim tmpars As List(Of Intuit.Ipp.Data.Account)
        Dim AmtNoCents As Decimal
        Dim pOutRetAmt As Decimal
        Dim TestPassed As Boolean
        Dim DeptNdx As Integer = 0
        Dim JE_Line As Intuit.Ipp.Data.Line
        Dim LineAmt As Decimal
        Dim JEDetail As Intuit.Ipp.Data.JournalEntryLineDetail
        Dim TmpOutMsg As String

        TestPassed = False
        ' From here a runtime error jumps to LabelErr, which sets pOutReason and, outside testing,
        ' ends through ExitFunction.
        On Error GoTo LabelErr

        pOutReason = ""

        ' pLineAR is ByRef, so a list created here for a Nothing argument is handed back to the
        ' caller.
        If (pLineAR Is Nothing) Then
            pLineAR = New List(Of Intuit.Ipp.Data.Line)
        End If
        pOutRetAmt = 0
        AmtNoCents = 0
        LineAmt = 0
        pOutReason = "Adding Journal Line "

        JE_Line = New Intuit.Ipp.Data.Line
        JEDetail = New Intuit.Ipp.Data.JournalEntryLineDetail

        ' Either an account name or a caller-given id is needed. These early returns, like the
        ' amount checks below, skip the exit log written at ExitFunction.
        If String.IsNullOrEmpty(pAccnt) Then
            If String.IsNullOrEmpty(pOutInAccntID) Then
                pOutReason = " JE Accnt missing "
                Return (TestPassed)
            End If
        End If
        If Not String.IsNullOrEmpty(pDesc) Then
            JE_Line.Description = pDesc
        End If
        JE_Line.DetailType = LineDetailTypeEnum.JournalEntryLineDetail
        JE_Line.DetailTypeSpecified = True
        If String.IsNullOrEmpty(pAmt) Then
            pOutReason = " missing JE amt"
            Return (TestPassed)
        End If
        ' Decimal.TryParse uses the current culture. Text such as "-12.50" parses; "abc" fails and
        ' is echoed in pOutReason.
        If Not Decimal.TryParse(pAmt, LineAmt) Then
            pOutReason = "invalid JE amt=" & pAmt
            Return (TestPassed)
        End If
        If LineAmt = 0 AndAlso Not pAllowZero Then
            pOutReason = "zero JE amt not allowed"
            Return (TestPassed)
        End If
        ' The sign picks a provisional posting type, and the stored amount is never negative:
        ' "-12.50" gives Debit with Amount 12.50, and "12.50" gives Credit with 12.50.
        If (LineAmt > 0) Then
            JEDetail.PostingType = PostingTypeEnum.Credit
        Else
            JEDetail.PostingType = PostingTypeEnum.Debit
            LineAmt = -LineAmt
        End If
        JEDetail.PostingTypeSpecified = True
        JE_Line.Amount = LineAmt
        JE_Line.AmountSpecified = True
        pOutReason = "JournalEntry Account "
        tmpars = Nothing
        ' A Nothing string equals "" in VB, so the lookup runs whenever no id was passed. It
        ' succeeds only when the query returns exactly one account; zero or several matches end
        ' with Account not found.
        If pOutInAccntID = "" Then
            If String.IsNullOrEmpty(pOutInAccntID) Then
                tmpars = QBAPIAccountQuerySub("", pAccnt, theContext, Nothing, Nothing, Nothing, Nothing, "", "", False, True, Nothing, "true", "")
            End If
            If tmpars IsNot Nothing AndAlso tmpars.Count = 1 Then
                pOutInAccntID = tmpars(0).Id
            Else
                pOutReason = "Account not found " & pAccnt
                GoTo ExitFunction
            End If
        End If

        ' OK we got the journal entry accnt
        If Not String.IsNullOrEmpty(pOutInAccntID) Then
            JEDetail.AccountRef = New ReferenceType() With {.Value = pOutInAccntID}
        End If

        ' The following should be specified if and only if the QuickBooks Canada preference is enabled
        If Not String.IsNullOrEmpty(pTaxCode) Then
            JEDetail.TaxCodeRef = New ReferenceType() With {.Value = pTaxCode}
        End If

        ' lookup the Dept Class
        CommonStubNew.WhereAt = "Do Class"

        ' A caller-given class id is used as is. Otherwise the class is queried by name and the
        ' first match's id is taken, so duplicate names resolve to whichever comes back first.
        If Not String.IsNullOrEmpty(pClass) OrElse Not String.IsNullOrEmpty(pClassId) Then
            ' If no id given then we first must query to get the id
            If String.IsNullOrEmpty(pClassId) Then
                Dim ClassLst As List(Of Intuit.Ipp.Data.Class)
                ClassLst = QBAPIClassQuerySub(pClass, Nothing, Nothing, "", Nothing, Nothing, Nothing, "")
                If ClassLst IsNot Nothing AndAlso ClassLst.Count > 0 Then
                    pClassId = ClassLst(0).Id
                Else
                    pOutReason = "Class Not found in QuickBooks " & pClass
                    GoTo ExitFunction
                End If
            End If ' if pClass = ""
            If Not String.IsNullOrEmpty(pClassId) Then
                JEDetail.ClassRef = New ReferenceType() With {.Value = pClassId}
            End If
        End If

        JE_Line.Description = pDesc
        ' Department follows the same pattern, but its lookup returns an index into
        ' DepartmentIDAR, and a negative index means not found.
        If pDepartment <> "" OrElse pDepartmentId <> "" Then
            If pDepartmentId = "" Then
                DeptNdx = GetDepartmentNdx(pDepartment, "", False, True, pOutReason)
                If DeptNdx < 0 Then
                    pOutReason = "Department not found " & pDepartment
                    GoTo ExitFunction
                End If
                pDepartmentId = DepartmentIDAR(DeptNdx)
            End If
            If pDepartmentId <> "" Then
                JEDetail.DepartmentRef = New ReferenceType() With {.Value = pDepartmentId}
            End If
        End If ' if  pDepartment <> "" or pDeptId <> "" 
        ' A name or name id needs pNameTypeStr. Its first letter, compared case-sensitively, picks
        ' Customer (C), Vendor (V) or Employee (E); any other value fails.
        If pName <> "" OrElse pNameId <> "" Then
            If pNameTypeStr = "" Then
                pOutReason = "Name supplied but type is missing " & pName & " Id=" & pNameId
                GoTo ExitFunction
            End If

            JEDetail.Entity = New EntityTypeRef()
            If pNameTypeStr.StartsWith("C") Then

                ' The reference built after this branch uses pNameId, so a caller-given id skips
                ' the name lookup.
                If pNameId = "" Then
                    Dim OutCustomer As Intuit.Ipp.Data.Customer = Nothing
                    DeptNdx = GetCustomerNdx(pName, True, False, "", True, pNameId, "", OutCustomer, pOutReason)
                    If DeptNdx < 0 Then
                        pOutReason = "Customer Not found " & pName & " " & pOutReason
                        GoTo ExitFunction
                    End If
                End If
                JEDetail.Entity.Type = Intuit.Ipp.Data.EntityTypeEnum.Customer

            ElseIf pNameTypeStr.StartsWith("V") Then
                If pNameId = "" Then
                    Dim OutVendor As Intuit.Ipp.Data.Vendor = Nothing
                    DeptNdx = GetVendorNdx(pName, False, True, pNameId, "", OutVendor, "", pOutReason)
                    If DeptNdx < 0 Then
                        pOutReason = "Vendor Not found " & pName & " " & pOutReason
                        GoTo ExitFunction
                    End If
                End If
                JEDetail.Entity.Type = EntityTypeEnum.Vendor

            ElseIf pNameTypeStr.StartsWith("E") Then
                If pNameId = "" Then
                    DeptNdx = GetEmployeeNdx(pName, False, True, Nothing, pNameId, "", pOutReason)
                    If DeptNdx < 0 Then
                        pOutReason = "Employee Not found " & pName
                        GoTo ExitFunction
                    End If
                End If
                JEDetail.Entity.Type = EntityTypeEnum.Employee
            Else
                pOutReason = "Unknown Name type " & pNameTypeStr
                GoTo ExitFunction
            End If
            JEDetail.Entity.EntityRef = New ReferenceType() With {.Value = pNameId}
        End If ' If pName <> "" OrElse pNameId <> "" Then

        ' pPostingType replaces the type chosen from the amount's sign; the amount itself stays
        ' unsigned.
        JEDetail.PostingType = pPostingType
        JEDetail.PostingTypeSpecified = True
        JE_Line.AnyIntuitObject = JEDetail
        ' The line is appended only after every lookup has passed, so a failure never leaves a
        ' partial line in the list.
        pLineAR.Add(JE_Line)
        TestPassed = True

' Lookup failures and the success path both end here, so their outcome and reason are written
' through fnDebug.
ExitFunction:

        TmpOutMsg = "AB API Journal Entry Line Add Sub Exit " & TestPassed & " " & pOutReason
        CommonStubNew.fnDebug(TmpOutMsg, 5, False, True, True, False, False)
        Return (TestPassed)
LabelErr:
        ' Err is read first, before anything can reset it. The reason records the error number in
        ' both decimal and hex.
        CommonStubNew.Ern = Err.Number
        CommonStubNew.Erd = Err.Description
        pOutReason = "AB API Journal Entry Line Add Sub Err " & CommonStubNew.Ern & " hex(" & Hex(CommonStubNew.Ern) & ") " & CommonStubNew.Erd

        ' When MyTesting is set, execution stops in the debugger, and CommonStubNew.L (reset to 0
        ' and changeable there) chooses the next step: 0 retries the failing line, 2 continues
        ' with the next line, and 1 or any other value returns False.
        If MyTesting Then
            CommonStubNew.L = 0
            Stop
            If CommonStubNew.L = 0 Then Resume
            If CommonStubNew.L = 1 Then Return (False)
            If CommonStubNew.L = 2 Then Resume Next
            Return (False)
        End If
        ' Outside testing, the handler resumes at ExitFunction, where TestPassed is still False
        ' unless the error came after it was set.
        Resume ExitFunction
    End Function


End Class
