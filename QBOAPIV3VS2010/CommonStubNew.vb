' Holds the shared state and small helpers for a QuickBooks Online integration run. It declares
' public globals for the record being processed, formatting and punctuation constants, counter and
' address index constants, and field length limits. fnDebug appends timestamped lines to a log
' file that lasts for the whole run, keeping its writer, file name and retry state in Static
' locals between calls. The error formatters build a tab-separated line from the current record
' globals (InCntWorkingOn, TheName, TheRefNo) and pass it to DoErrorsNoReturn. FixAmt cleans
' currency text and FixVal turns the result into a Double; trapped errors land in the shared Ern
' and Erd fields instead of being raised.
Imports System.Math
Imports Microsoft.VisualBasic.DateAndTime
Imports Intuit.Ipp.Data
Imports System.Runtime.InteropServices

Public Module CommonStubNew
    Public MyTestingGlobal As Boolean
    Public _ippRealmOAuthProfile As IppRealmOAuthProfile


    ''' <summary>
    ''' Written into the header line that fnDebug puts at the top of a new log file.
    ''' </summary>
    Private Const Program As String = "abapiV3CL"

    ''' <summary>
    ''' Comes from the assembly version and also appears in the debug log header.
    ''' </summary>
    Public AppVer As String = My.Application.Info.Version.ToString
    Public QBCompanyName As String = "" ' store(s) OUR Company name, used when more than one in db
    Public AccntAp As String = "QuickBooks Online"
    ''' <summary>
    ''' fnDebug puts this directly in front of the log file name with no separator, so it must end
    ''' with a path separator for the log to land inside that folder.
    ''' </summary>
    Public ProdPathGlobal As String = "" ' storing THIS path for error loggin
    Public NotUsingQB As Boolean = False '2/18/12 VERY IMPORTANT FLAG SO WEB setting don't try to open/3/13/12 make Browser work
    ''' <summary>
    ''' fnDebug appends this after "///" on every non-data log line, so setting it before a step
    ''' tags each line with where the run is.
    ''' </summary>
    Public WhereAt As String = ""
    Public TheDBProductID As String = "" ' DB or INI REASON
    Public OrderIdStr As String = ""
    Public bAnyTransErrs As Boolean ' is set TRUE upon ANY QBOV3 error in ANY API call in process
    ''' <summary>
    ''' The error formatters copy this into every error line, so it should name the current record
    ''' before one is reported.
    ''' </summary>
    Public TheName As String ' QBO Customers.Names.Fullname to work on
    Public TheRefNo As String ' QBO Invoice refno to work on
    Public TheDate As String
    Public TheAmt As String
    Public TheContact As String
    Public TheContactAlt As String
    Public TheItem As String
    Public ThisCustomerQueriedBol As Boolean 'set True when a customer query has been done and retrieved correctly
    Public ThisCustomerListID As String 'set to the ListID retrieved on THAT name query
    Public ThisCustomerEditSequence As String 'set to the EditSequence '20130131 - for DO QB only
    Public CustPriceLevelName As String = "" ' a return field
    Public FormMainchkRefNoBlankOKChecked As Boolean
    Public bIsItemGroup As Boolean
    Public formMainlblMsgText As String 'used to CLEAR status bar if blank string passed

#Region "Begin Intuit Item Specific Globals - 20100508"
    Public UseItem As String = ""
    Public SalesCommonLineGroupAdd As Intuit.Ipp.Data.Line
    Public orSalesCommonLineAdd As Intuit.Ipp.Data.Line
    Public SalesCommonLineAdd As Intuit.Ipp.Data.Line
    Public SalesCommonLinesAR As List(Of Intuit.Ipp.Data.Line)
    Public JournalEntryLinesAR As List(Of Intuit.Ipp.Data.Line)
    Public AddrAR As String() 'contains array of addresses
    Public BAddrAR As String() 'contains array of addresses
    Public SAddrAR As String() 'contains array of addresses
#End Region

    Public ItIsPayment As Boolean  '20111122 To tell diff between REG and PAYMENt sales
    Public ItIsDiscount As Boolean  '20111122 To tell diff between REG and PAYMENt sales
    Public ThisTaxNdx As Integer
    Public TotalTaxDblAR() As Double 'array of tax codes added BY AutoTax COde Calc
    Public FormatAmt As String = "0.00" ' '20100317 If pAmt = "0" Then for some reason you need 0.00
    Public FormatPrice As String = "0.00###"
    Public Const CFCustomersMax As Integer = 30
    Public Const CFItemsMax As Integer = 30

    Public Const CFItemsMaxEn As Integer = 30

    Public ParentItemGlobalOrTypeStr As String 'Kit, Group, Line , etc which type is the parent
    Public ParentItemGlobal As String 'shared by parent and 1st comp item and relevant process logic depending on kit, group, etc.
    Public ParentItemGlobalListID As String 'set by QBSAVE return or reset(?) removes QueryRecord (ListID) refers to ParentItemGlobal
    Public ParentItemGlobalOrTypeCodeStr As String 'Kit, Group, item code 1,2,3,4 etc which type is the parent
    Public ParentItemGlobalOrType As ItemTypeEnum
    Public ParentItemGlobalItemXPtr As Integer ' pointer to AR[]

    Public bClipBoardDisabled As Boolean
    Public SKIPSPLs As Boolean '20100426 for Invoices and Sales receipt only so far

    Public InCnt As Integer '  array pointer
    ''' <summary>
    ''' Written as the record number into both the "Rec#=" text and the tab-separated field of each
    ''' error line.
    ''' </summary>
    Public InCntWorkingOn As Integer ' array pointer for the one we are working on
    Public Row As Integer 'Working On DB row pointer

    ' Standard VB constants
    Public Const MsgYesNo As String = "Hit YES to continue, NO to terminate"
    Public Const MsgYesNoCancelStop As String = "Hit YES to continue, NO to terminate, Cancel to STOP process"
    Public Const MsgYesNoReturn As String = "Hit Yes to Return, No to Terminate"
    Public Const MsgYesToRetry As String = "Hit Yes to Retry, No to TERMINATE"
    Public Const MsgYesToRetryCancel As String = "Hit Yes to Retry, No to TERMINATE, Cancel to cancel QuickBooks connection"  '20121024 
    Public bStop As Boolean
    Public bStopIgnore As Boolean '7/1/12 IF TRUE RETURNS TRUE to all errors all the way back up

    Public Const FormatLarge As String = "#,###,##0" ' '09/25/2009
    Public Const FormatTime As String = "HH:mm:ss"
    Public Const FormatDateYYYY As String = "yyyy-MM-dd"
    Public Const FormatDateTimeyyyy As String = "yyyy-MM-dd HH:mm:ss" ' ' 09/25/2009 for XML stamps
    Public Const FormatDateTimeyyyyForFFN As String = "yyyyMMdd_HHmmss" ' '20131107 I made this up, but format for filename
    Public Const FormatDateTimeYYYYForQB As String = "yyyy-MM-ddTHH:mm:ss" ' '20110428 Add for making Estimate TransactDate have timestamp as a response from query
    ''' <summary>
    ''' The error formatters reset this to 0, and fnDebug's error handler stores the MsgBox answer
    ''' in it.
    ''' </summary>
    Public RetB As Integer

    Public Const NIL As String = "" '04/23/2009 ""
    Public Const NL As String = vbNewLine
    Public Const ErrorC As String = "ERROR" ' ' 20091106 In order to denote a true error to throw red
    Public Const Warning As String = "WARNING" ' ' 20091106
    Public Const INFO As String = "INFO" ' ' 20100219 
    Public Const Crit As String = "CRITICAL" ' ' 20091106 FOR VB ERRORS
    Public D As Double
    Public D1 As Double
    Public D2 As Double
    Public D3 As Double
    Public D4 As Double
    Public D5 As Double
    Public Const Sp As String = " " '04/23/2009 ""
    Public Const SP2 As String = "  " '04/23/2009 ""
    Public Const SP3 As String = "   " '04/23/2009 ""
    Public Const SP4 As String = "    " '04/23/2009 ""
    Public Const SP5 As String = "     " '04/23/2009 ""
    Public Const t As String = vbTab '04/23/2009 ""
    Public Const Ts2 As String = vbTab + vbTab '04/23/2009 ""
    Public Const Ts3 As String = vbTab + vbTab + vbTab '04/23/2009 ""
    Public Const Ts4 As String = vbTab + vbTab + vbTab + vbTab '04/23/2009 ""
    Public Const TS5 As String = vbTab + vbTab + vbTab + vbTab + vbTab '04/23/2009 ""
    Public Const TS10 As String = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab + vbTab + vbTab + vbTab + vbTab '06/20/2011 ""
    Public DateNull As Date '20090924
    Public DT As Date
    Public DT1 As Date
    Public DT2 As Date
    Public DT3 As Date
    Public DT4 As Date
    Public DT5 As Date
    Public L As Integer
    Public L1 As Integer
    Public L2 As Integer
    Public L3 As Integer
    Public L4 As Integer
    Public L5 As Integer
    ''' <summary>
    ''' With no As clause these six names are declared as Object.
    ''' </summary>
    Public V,
        V1,
        V2,
        V3,
        V4,
        V5
    ''' <summary>
    ''' The single As clause applies to every name in the list, so all six are Boolean.
    ''' </summary>
    Public B,
        B1,
        B2,
        B3,
        B4,
        B5 As Boolean

    Public sJunk As String
    ''' <summary>
    ''' fnDebug overwrites this with pID on every call that passes its off, re-entry and level
    ''' checks.
    ''' </summary>
    Public ModName As String 'place for funciton, proc to store own name
    Public Const DQ As String = """" '05/12/2010
    Public Const DDQ As String = """""" '05/12/2010
    Public Const SQ As String = "'"
    Public Const SQ2 As String = "''"
    Public Const Apostrophe As String = "'" '01/22/09
    Public Const US As String = "US"
    Public Const CA As String = "CA"
    Public Const UK As String = "UK"
    Public Const NZ As String = "NZ"
    Public Const AU As String = "AU"
    Public Const SN As String = "SN"
    Public Const Canadian As String = "CA" '20111125
    Public Const DefaultCountry As String = "US"
    Public Const SpSQ As String = " '"
    Public Const SQSp As String = "' "
    Public Const IndBlankOut As String = "-- Blank --" '2012/09/21 USed in Terms, Custom Fields
    Public Const BrackSQOp As String = "["
    Public Const BrackSQCL As String = "]"
    Public Const BrackCurlyOp As String = "{"
    Public Const BrackCurlyCl As String = "}"
    Public Const ParenOp As String = "("
    Public Const ParenCl As String = ")"
    Public Const Pipe As String = "|"
    Public Const Colon As String = ":"
    Public Const SemiColon As String = ";"
    Public Const DOT As String = "."
    Public Const Comma As String = ","
    Public Const Tilde As String = "~"
    Public Const ExclamationPt As String = "!"
    Public Const Dash As String = "-"
    Public Const Hyphen As String = "-"
    Public Const Slash As String = "\"
    Public Const UnderScore As String = "_"
    Public Const BackSlash As String = "\"
    Public Const rBracket As String = "{"  '04/21/2009
    Public Const lBracket As String = "}"  '04/21/2009
    ''' <summary>
    ''' VB has no escape sequences, so these four hold a literal backslash plus a letter (two
    ''' characters), not control characters.
    ''' </summary>
    Public NLc As String = "\n" '03/20/2012
    Public Tabc As String = "\t" '04/10/2013
    Public LFc As String = "\l" '03/20/2012
    Public CRc As String = "\r" '03/20/2012

#Region "Reuseable MiniBucket variables for EACH customer (MUST)" ' ' (OK to use with care outside, all non-debugable)
    Public sAR As String()
    Public sAR2 As String()
    Public sAR3 As String()
    Public Sar1 As String()
    Public sarCnt As Short
    Public sar2Cnt As Short
    Public sar3Cnt As Short
    Public Sar1Cnt As Short
#End Region


    ''' <summary>
    ''' Shared last-error slots: the error handlers in this module fill Ern and Erd from Err, and
    ''' several also build Msg, instead of raising.
    ''' </summary>
    Public Ern As Integer
    Public Erd As String
    Public Msg As String
    Public TheFFn As String = ""


#Region "Address Parts Pointers to an AR to read them in read ofder field name from LL db"
    ''' <summary>
    ''' Indexes into an address array. AddrNoteEn and AddrNotesEn share slot 11, and AddrStateEn and
    ''' AddrCountrySubDivisionEn share slot 14, so either name reaches the same element.
    ''' </summary>
    Public Const AddrTypeEn As Short = 10
    Public Const AddrNoteEn As Short = 11
    Public Const AddrNotesEn As Short = 11
    Public Const AddrCountyEn As Short = 12
    Public Const AddrCityEn As Short = 13
    Public Const AddrStateEn As Short = 14
    Public Const AddrCountrySubDivisionEn As Short = 14 '20121210 QBO needs this always QBO V3

    Public Const AddrZipEn As Short = 15
    Public Const AddrCountryEn As Short = 16 '20100216
    ''' <summary>
    ''' Equals AddrCountryEn, the highest slot, so an array covering every address part needs an
    ''' upper bound of at least 16.
    ''' </summary>
    Public Const AddrMaxEn As Short = 16 ' '20100226 Max # of the last one in the list

    Public iAD As Integer

    Public ItemDescSepChar As String = " "
#End Region

#Region "Company Name Compare - NO LONGER NEEDED"
    Public RepCompanyFndAR() As String 'Cust Field Information
    Public RepCompanyAR() As String 'Cust Field Information
    Public RepCompany3AR() As String 'Cust Field Information

    Public RepCompanyNdx As Integer
#End Region

#Region "Amount Types and totals and counts"
    ''' <summary>
    ''' Indexes into TheCountsAR and TheAmtsAR; AmtMaxEn (5) is the highest index, so slots 2 to 5
    ''' are unnamed here.
    ''' </summary>
    Public Const AmtSalesEn As Short = 0 '20110524 Sales is 0 so transaction makes INCOME amount sign is positive
    Public Const AmtPurchaseEn As Short = 1 '20110524 Purchase is a new thing to denote negstive amount for purchases , etc.
    Public Const AmtMaxEn As Short = 5
    Public TheCountsAR() As Short '20110524
    Public TheAmtsAR() As Double '20110524

#End Region

#Region " Countered Mini Buckets"
    ''' <summary>
    ''' Counter slots. Indexes 2 to 4 and 8 to 9 have no name, and some names (for example
    ''' SalesOrderAddedEm) differ in spelling from their neighbours, so search by value when adding
    ''' one.
    ''' </summary>
    Public Const ErrCntEn As Short = 0
    Public Const WarnCntEn As Short = 1

    Public Const ItemsAddedEn As Short = 5
    Public Const ItemsModedEn As Short = 6
    Public Const TrnsDelEn As Short = 7
    Public Const CustomersAddedEn As Short = 10
    Public Const CustomersModedEn As Short = 11
    Public Const TrnsAddedEn As Short = 12
    Public Const TrnsInvoiceAddedEn As Short = 13
    Public Const SalesReceiptAddedEn As Short = 14
    Public Const SalesOrderAddedEm As Short = 15
    Public Const EstimatesAddedEn As Short = 16 '----------------CAREFUL IF PAYMENTMETHOD IS LAST;
    Public Const TrnsReceivePaymentAddedEn As Short = 17 '----------------CAREFUL IF PAYMENTMETHOD IS LAST;
    Public Const VendorsAddedEn As Short = 18 '20110524 Bills is vendors? I thinK? A bill is a vendor I think?
    Public Const PurchaseOrdersAddedEn As Short = 19
    Public Const DupItemsEn As Short = 20
    Public Const TermsAddedEn As Short = 21
    Public Const ShipMethodAddedEn As Short = 22
    Public Const PaymentMethodAddedEn As Short = 23
    Public Const BillsAddedEn As Short = 24

    Public Const TCItemsQtyUpdatedEn As Short = 25
    Public Const UpLoadFailsEn As Short = 26


    Public Const TCItemsUploadAddedEn As Short = 27
    Public Const TCUtemsUpLoadFailsEn As Short = 28

    Public Const TCCustUploadAddedEn As Short = 29
    Public Const TCCUSTUpLoadFailsEn As Short = 30

    Public Const TCTransUploadAddedEn As Short = 31
    Public Const TCTransUpLoadFailsEn As Short = 32
    Public Const OtherNamesAddedEn As Short = 33
    ''' <summary>
    ''' Same value as OtherNamesAddedEn. An array indexed by these counters needs an upper bound of
    ''' at least 33, and a new counter above 33 must raise this too.
    ''' </summary>
    Public Const TCCntMaxEn As Short = 33


#End Region

    Public PriceDecimals As Short = 5 ' print #decimals from a field in QBO

    Public lblMsg_Text As String = ""
    Public frmMain_lblMsg_Text As String = ""   '20121112

    ''' <summary>
    ''' Nothing assigned to a Date gives the Date default (DateTime.MinValue), so comparisons
    ''' against this constant test for an unset date.
    ''' </summary>
    Public Const DateNullCon As Date = Nothing  '20131026 USED
    Public Const DateNilCOn As Date = Nothing   '20131026 NOT USED

    ''' <summary>
    ''' fnDebug skips any call whose pLevel is greater than this; its default pLevel of 5 passes at
    ''' the default setting of 5.
    ''' </summary>
    Public DebugLevel As Integer = 5
    ''' <summary>
    ''' The second string is what a literal "&amp;" becomes after being XML-escaped twice ("&amp;"
    ''' to "&amp;amp;" to "&amp;amp;amp;").
    ''' </summary>
    Public AmpXMLStr As String = "&amp;"
    Public AmpAmpXMLStr As String = "&amp;amp;"

    ''' <summary>
    ''' Win32 Sleep takes milliseconds and blocks the calling thread; fnDebug uses it to wait
    ''' between retries on a locked log file.
    ''' </summary>
    Public Declare Sub Sleep Lib "Kernel32" (ByVal dwMilliseconds As Integer)

#Region "Debug Mechanism"
    ''' <summary>
    ''' Static locals keep their state across calls: DebugFFn is fixed on the first successful open,
    ''' so every later line is appended to that file for the rest of the run. With the default
    ''' pClose=True each call opens, writes, flushes and closes; to keep the file open across calls,
    ''' pass pClose=False and later close it with a call that leaves pClose True. It returns True
    ''' only when a line was written.
    ''' </summary>
    Public Function fnDebug(ByRef pID As String, Optional ByVal pLevel As Short = 5, Optional ByVal pJustData As Boolean = False, Optional ByVal pOpen As Boolean = True, Optional ByVal pClose As Boolean = True, Optional ByVal pMayBeOpened As Boolean = False, Optional ByVal pReset As Boolean = False) As Boolean
        Static PendingMsg As String = ""
        Static bDebugOff As Boolean
        Static bInDebug As Boolean
        Static bIsOpen As Boolean
        Static DebugWriter As System.IO.TextWriter
        Static LastTimer As Double
        Static LastIsOpen As Boolean
        Static LastClose As Boolean
        Static LastOpen As Boolean
        Static RetryCnt As Short
        Dim ElapsedD As Double
        Dim ThePath As String
        Dim MaxRetries As Integer
        Dim TheMsg As String
        Dim ExtraStr As String
        Dim ElapsedStr As String
        Dim DateStamp As String
        Dim RetrySecs As Integer
        Dim TimerNow As Object

        ' Once bDebugOff is latched by the error handler, every later call returns False here.
        If bDebugOff Then
            Return False
        End If
        ' Guard against re-entry: bInDebug stays True while a write is in progress, so a nested
        ' call made during that write returns at once.
        If bInDebug Then
            Return False
        End If
        TheMsg = pID
        On Error GoTo ErrDebug
        Static DebugFFn As String = ""
        Dim TheFileName As String = "Debug_AQB"
        ThePath = ProdPathGlobal
        If pReset Then
            bDebugOff = False
        End If
        ModName = pID
        If pLevel > DebugLevel Then
            Return False
        End If
        ' Timer is seconds since midnight. Elapsed time is measured from the last successful
        ' write; the first call shows "0000.00". For example, LastTimer 100.0 and Timer 107.25
        ' give "0007.25000" and, because the gap is over 5 seconds, a separator line.
        TimerNow = Timer
        ElapsedD = TimerNow - LastTimer
        If LastTimer = 0 Then
            ElapsedStr = "0000.00"
        Else
            ElapsedStr = Format(TimerNow - LastTimer, "0000.00000")
        End If
        bInDebug = True
        ' Closes any writer still held; bIsOpen stays True and the writer reference is kept, so
        ' the ElseIf pOpen branch below reopens it in append mode.
        If pMayBeOpened Then
            On Error Resume Next
            If DebugWriter IsNot Nothing Then
                DebugWriter.Close()
                DebugWriter.Dispose()
            End If
            On Error GoTo ErrDebug
        End If
        TheMsg = Today.Date & " " & TimeOfDay & " " & ElapsedStr & "-" & pID & " ///" & WhereAt
        DateStamp = ""
        If Not bIsOpen OrElse DebugWriter Is Nothing Then
            ' On the first open, outside testing, the name gets a run timestamp, e.g.
            ' Debug_AQB_20240102_030405.Log. In testing it is plain Debug_AQB.Log, appended across
            ' runs.
            If DebugFFn = "" Then
                If Not MyTestingGlobal Then
                    DateStamp = "_" & Format(Now, FormatDateTimeyyyyForFFN)
                End If
                TheFileName = TheFileName & DateStamp & ".Log"
                DebugFFn = ThePath & TheFileName
                DebugWriter = New System.IO.StreamWriter(DebugFFn, True)
                ' Only a brand-new log file gets this header, with program, versions, assembly
                ' location, testing flag and product path.
                DebugWriter.WriteLine(Today.Date & " " & TimeOfDay & " " & Program & " Debug Log Version " & AppVer & " / " & _000ChangeControl.QBAPIV3AppVer & SP2 & My.Application.Info.AssemblyName & " " & My.Application.Info.DirectoryPath & vbTab & "Testing=" & MyTestingGlobal & vbTab & "PP=" & ProdPathGlobal)
                bIsOpen = True
            Else
                ' When a later call passes pOpen=False and the file is closed, a failure to reopen
                ' is ignored instead of entering the retry handler.
                If Not pOpen Then
                    On Error Resume Next
                End If
                DebugWriter = New System.IO.StreamWriter(DebugFFn, True)
                On Error GoTo ErrDebug
                bIsOpen = True
            End If
        ElseIf pOpen Then
            On Error Resume Next
            DebugWriter = New System.IO.StreamWriter(DebugFFn, True)
            bIsOpen = True
        End If
        On Error GoTo ErrDebug
        ' Lines queued by earlier failed calls are written first, so they come out in order ahead
        ' of the current message.
        If PendingMsg <> "" Then
            DebugWriter.WriteLine(PendingMsg)
            PendingMsg = ""
        End If
        ' With pJustData the raw pID is written with no timestamp, elapsed time or WhereAt.
        If pJustData Then
            DebugWriter.WriteLine(pID)
        Else
            ExtraStr = ""
            If RetryCnt > 0 Then
                ExtraStr = ExtraStr & " ---DebugRetryCnt=" & RetryCnt
            End If
            If pReset Then
                ExtraStr &= "---DEBUGRESET---"
            End If
            DebugWriter.WriteLine(TheMsg & ExtraStr)
        End If
        If ElapsedD > 5 AndAlso LastTimer > 0 Then
            DebugWriter.WriteLine(">>>>>>>>>>>>>>>>>>>||||||||||<<<<<<<<<<<<<<<<<<<<<<<")
        End If
        DebugWriter.Flush()
        If pClose Then
            If DebugWriter IsNot Nothing Then
                DebugWriter.Close()
                DebugWriter.Dispose()
                DebugWriter = Nothing
            End If
            bIsOpen = False
        End If
        ' Success clears RetryCnt, so the retry limit counts consecutive failures only.
        bInDebug = False
        LastClose = pClose
        LastOpen = pOpen
        LastIsOpen = bIsOpen
        LastTimer = TimerNow
        RetryCnt = 0
        Return True

ErrDebug:
        Ern = Err.Number
        Erd = Err.Description
        ' RetryCnt counts failures since the last success and is also shown as DebugRetryCnt on
        ' the next written line.
        RetryCnt += 1
        Msg = "Fndebug Err=" & Ern & " " & Erd & " File#=" & 122 & " name=" & DebugFFn
        ' An interactive prompt appears only when the company name starts with "Testing";
        ' answering No calls CloseEnd.
        If Left(QBCompanyName, 7) = "Testing" Then
            RetB = MsgBox("FindMeTesting " & Msg, MsgBoxStyle.YesNo)
            If RetB = vbNo Then
                CloseEnd()
            End If
        End If
        ' Both values are then clamped: MaxRetries stays 10, but RetrySecs of 2000 becomes 10, so
        ' each wait is 10,000 ms times RetryCnt (10 s, 20 s, ... 90 s on the ninth).
        MaxRetries = 10
        RetrySecs = 2000
        If MaxRetries > 30 Then
            MaxRetries = 30
        End If
        If RetrySecs > 10 Then
            RetrySecs = 10
        End If
        If RetrySecs < 0 Then
            RetrySecs = 1
        End If
        ' For error 56 a note is written through the current writer and execution continues at the
        ' statement after the one that failed.
        If Ern = 56 Then
            DebugWriter.WriteLine(Today & " " & TimeOfDay & " " & ElapsedStr & "-**********Debug already opened***************** " & WhereAt)
            Resume Next
        End If
        ' Error 75 repeats the failed statement after a growing delay until RetryCnt reaches
        ' MaxRetries; the re-entry flag stays set during the wait.
        If Ern = 75 AndAlso RetryCnt < MaxRetries Then
            Msg = "Debug File is locked " & Msg
            Sleep(RetrySecs * 1000 * RetryCnt)
            Resume
        End If
        Msg &= NL & NL & "Debug log tracing turned off"
        bInDebug = False
        ' In testing the debugger stops here, and L chooses the outcome: 0 retries the failed
        ' statement, 1 returns False, 2 continues after it.
        If MyTestingGlobal Then
            L = 0
            Stop
            If L = 0 Then
                Resume
            End If
            If L = 1 Then
                Return False
            End If
            If L = 2 Then
                Resume Next
            End If
        End If
        ' The failed message is queued with the error text and written ahead of the next line that
        ' succeeds.
        PendingMsg = PendingMsg & TheMsg & "===" & Msg & NL
        If RetryCnt < MaxRetries Then
            Return False
        End If
        ' After MaxRetries consecutive failures logging is switched off for the rest of the run
        ' and the user sees one critical message.
        bDebugOff = True
        MsgBox(Msg, MsgBoxStyle.Critical)
        Return False
    End Function
#End Region

    ''' <summary>
    ''' Ern is set to 0 first so callers can check it afterwards. Any error from Clear is recorded
    ''' and skipped, and the caller's reference always ends up pointing to a new empty Collection.
    ''' </summary>
    Public Sub CollectionClear(ByRef pCol As Collection)
        Ern = 0
        On Error GoTo ErrCollectionClear
        If pCol IsNot Nothing Then
            pCol.Clear()
        End If
        On Error GoTo 0
        pCol = New Collection
        Exit Sub
ErrCollectionClear:
        Ern = Err.Number
        Erd = Err.Description
        Resume Next
    End Sub

    ''' <summary>
    ''' Builds a tab-separated error line: code, record number, TheName, TheRefNo, then pMsg with a
    ''' "Rec#=..., Name=..." suffix. For pMsg "Bad qty", record 4, name "Acme", ref "1001" and an
    ''' empty code it gives "ERROR", 4, Acme, 1001 and "Bad qty" plus NL plus "Rec#=4, Name=Acme ".
    ''' Because pErrCode is ByRef, an empty code is also set to "ERROR" in the caller's variable.
    ''' </summary>
    Public Function DoErrorsNoReturnCancelStop(ByRef pMsg As String, ByRef pErrCode As String, Optional ByRef pMsgYesNo As String = MsgYesNoCancelStop, Optional ByRef pVbYesNo As Short = 3, Optional ByRef pTermOn As Short = 7, Optional ByRef pForce As Boolean = False, Optional ByRef pUseMyBox As Boolean = False, Optional ByRef pDoDontAsk As Boolean = True, Optional ByRef pRetBDefault As Short = 1, Optional ByRef pSetSkip As Boolean = True, Optional ByRef pForm As Object = Nothing) As Boolean
        RetB = 0
        Dim TheMsg As String
        TheMsg = pMsg & NL & "Rec#=" & InCntWorkingOn & ", Name=" & TheName & " "
        If pErrCode = "" Then
            pErrCode = ErrorC
        End If
        TheMsg = pErrCode & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & TheRefNo & vbTab & TheMsg
        Return DoErrorsNoReturn(pMsg, TheMsg, pMsgYesNo, pVbYesNo, pTermOn, pForce, pUseMyBox, pDoDontAsk, pRetBDefault, pSetSkip, pForm)
    End Function

    ''' <summary>
    ''' Returns True whatever arguments it receives; the formatter functions hand their result back
    ''' unchanged.
    ''' </summary>
    Public Function DoErrorsNoReturn(ByRef pMsg1 As String, ByRef pMsg2 As String, Optional ByRef pMsgYesNo As String = MsgYesNo, Optional ByRef pVbYesNo As Short = 4, Optional ByRef pTermOn As Short = 7, Optional ByRef pForce As Boolean = False, Optional ByRef pUseMyBox As Boolean = False, Optional ByRef pDoDontAsk As Boolean = True, Optional ByRef pRetBDefault As Object = 1, Optional ByRef pSetSkip As Boolean = True, Optional ByRef pForm As Object = Nothing) As Boolean
        Return True
    End Function

    Public Function DoErrorsNoReturnStdCancel(ByRef pMsg As String, ByRef pErrCode As String, Optional ByRef pMsgYesNo As String = MsgYesNoCancelStop, Optional ByRef pVbYesNo As Short = 3, Optional ByRef pTermOn As Short = 7, Optional ByRef pForce As Boolean = False, Optional ByRef pUseMyBox As Boolean = False, Optional ByRef pDoDontAsk As Boolean = True, Optional ByRef pRetBDefault As Object = 1, Optional ByRef pSetSkip As Boolean = True, Optional ByRef pForm As Object = Nothing) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Builds the same error line as DoErrorsNoReturnCancelStop but defaults to the Yes/No prompt
    ''' text and a pVbYesNo of 4.
    ''' </summary>
    Public Function DoErrorsNoReturnStd(ByRef pMsg As String, ByRef pErrCode As String, Optional ByRef pMsgYesNo As String = MsgYesNo, Optional ByRef pVbYesNo As Short = 4, Optional ByRef pTermOn As Short = 7, Optional ByRef pForce As Boolean = False, Optional ByRef pUseMyBox As Boolean = False, Optional ByRef pDoDontAsk As Boolean = True, Optional ByRef pRetBDefault As Short = 1, Optional ByRef pSetSkip As Boolean = True, Optional ByRef pForm As Object = Nothing) As Boolean
        RetB = 0
        Dim TheMsg As String
        TheMsg = pMsg & NL & "Rec#=" & InCntWorkingOn & ", Name=" & TheName & " "
        If pErrCode = "" Then
            pErrCode = ErrorC
        End If
        TheMsg = pErrCode & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & TheRefNo & vbTab & TheMsg
        DoErrorsNoReturnStd = DoErrorsNoReturn(pMsg, TheMsg, pMsgYesNo, pVbYesNo, pTermOn, pForce, pUseMyBox, pDoDontAsk, pRetBDefault, pSetSkip, pForm)
    End Function

    Public Sub CloseWMsg(ByVal pMsg As String)
        CloseEnd()
    End Sub

    Public Sub CloseEnd()
    End Sub

    ''' <summary>
    ''' Returns Val of the cleaned text, so "(1,234.50)" becomes -1234.5 and non-numeric input
    ''' becomes 0. pbGood reports whether FixAmt accepted the text; after a trapped error outside
    ''' testing the result is 0.
    ''' </summary>
    Public Function FixVal(ByRef pAmt As Object, Optional ByRef pbGood As Boolean = False, Optional ByRef pBlankIsErr As Object = True) As Double
        Dim bGood As Boolean
        On Error GoTo ErrFixVal
        FixVal = Val(FixAmt(pAmt, bGood, pBlankIsErr))
        pbGood = bGood
        Exit Function
ErrFixVal:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Fix Val err=" & Ern & " " & Erd
        If MyTestingGlobal Then
            Stop
            Resume
        End If
    End Function

    ''' <summary>
    ''' Cleans display amounts: a leading "(" becomes a minus sign, and ")", ",", "$" and the listed
    ''' bold and line-break tags are removed. pAmt is ByRef, so the caller's string is changed too.
    ''' Blank input returns "0"; pbGood is set True only when pBlankIsErr is False, and is left as
    ''' passed otherwise.
    ''' </summary>
    Public Function FixAmt(ByRef pAmt As String, Optional ByRef pbGood As Boolean = False, Optional ByRef pBlankIsErr As Boolean = True) As String
        On Error GoTo ErrFixAmt
        Dim RetAmt As String = "0"
        If Len(pAmt) = 0 Then
            If pBlankIsErr Then
                Return RetAmt
            End If
            pbGood = True
        Else
            If Left(pAmt, 1) = "(" Then
                pAmt = "-" & Mid(pAmt, 2)
            End If
            pAmt = Replace(pAmt, ")", "")
            pAmt = Replace(pAmt, ",", "")
            pAmt = Replace(pAmt, "$", "")
            pAmt = Replace(pAmt, "</b>", "")
            pAmt = Replace(pAmt, "</B>", "")
            pAmt = Replace(pAmt, "</br>", "")
            pAmt = Replace(pAmt, "<br />", "")
            pAmt = Replace(pAmt, "</BR>", "")
            pAmt = Replace(pAmt, "<b>", "")
            pAmt = Replace(pAmt, "<B>", "")
            pAmt = Replace(pAmt, "<br>", "")
            pAmt = Replace(pAmt, "<BR>", "")
            ' Anything still non-numeric after the cleanup returns "0" with pbGood False, so
            ' callers must check pbGood to tell a real zero from a rejected value.
            If Not IsNumeric(pAmt) Then
                pbGood = False
                RetAmt = "0"
            Else
                pbGood = True
                RetAmt = pAmt
            End If
        End If
        Return RetAmt
ErrFixAmt:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Fix Amt err=" & Ern & " " & Erd
        If MyTestingGlobal Then
            Stop
            Resume
        End If
    End Function

    Public Function DoReplace(ByRef pS As String, Optional ByRef pOutReason As String = "") As String
        Return pS
    End Function

    ''' <summary>
    ''' Puts a backslash in front of each apostrophe, e.g. O'Brien becomes O\'Brien. Each pass
    ''' replaces within the original pS, so with more than one entry in Chars only the last would
    ''' take effect.
    ''' </summary>
    Public Function MakeProper(ByVal pS As String) As String
        Dim Chars As String
        Dim RetS As String
        Dim iX As Integer = 0
        RetS = pS
        Chars = "'"
        For iX = 1 To Len(Chars)
            RetS = Replace(pS, Mid(Chars, iX, 1), "\" & Mid(Chars, iX, 1))
        Next
        Return RetS
    End Function

    ''' <summary>
    ''' Nothing counts as empty. Otherwise Count = 0 is tried late-bound, and if that raises, Length
    ''' = 0 is used instead; the Count error stays in Ern and Erd.
    ''' </summary>
    Public Function aIsNothingOrEmpty(ByVal pListOf As Object, Optional ByRef pOutReason As String = "") As Boolean
        pOutReason = ""
        If pListOf Is Nothing Then
            aIsNothingOrEmpty = True
        ElseIf VarType(pListOf) = VariantType.Array Then
            aIsNothingOrEmpty = pListOf.length = 0
        Else
            On Error Resume Next
            aIsNothingOrEmpty = pListOf.count = 0
            Ern = Err.Number
            Erd = Err.Description
            If Ern <> 0 Then
                aIsNothingOrEmpty = pListOf.length = 0
            End If
        End If
ExitIsNothingOrEmpty:
        Exit Function
ErrIsNothingOrEmpty:
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "a Is Nothing or Empty Err=" & Ern & " " & Erd & " type=" & VarType(pListOf)
        fnDebug(pOutReason)
        Resume ExitIsNothingOrEmpty
    End Function

    ''' <summary>
    ''' Length limits in characters, one per field kind; several kinds share a value, such as Names,
    ''' AccountName and DisplayName at 100.
    ''' </summary>
    Public Enum QBOFldMaxLen As Integer
        Names = 100
        AccountName = 100
        AccountDesc = 100
        AddrLine = 500
        AddrZip = 31
        AddrOther = 255
        DocNo = 21
        FamilyName = 25
        GivenName = 25
        MiddleName = 25
        CompanyName = 50
        DisplayName = 100
        PaymentMethodName = 31
        PrintOnCheckName = 100
        Phone = 21
        Suffix = 10
        Notes = 2000
        ResaleNo = 15
        SKU = 100
        ItemDesc = 4000
        SSn = 100
    End Enum
End Module
