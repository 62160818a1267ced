' Declares the shared public state of the partial class: the QBAPIV3Cl instance, mode flags for
' web use and for Online versus SDK paths, credential strings, a per-request XML buffer, and
' reusable Intuit data objects for journal entries and bills. The other partial files read and
' write these fields instead of passing them as arguments.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.HttpContext
Imports System.Web.Security

Imports Intuit.Ipp.Data


Imports DevDefined.OAuth.Framework.Consumer
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Security


Partial Public Class QBCommonCL


#Region "Declrations independent of QB Connection type, QBStg"
    Public aQB As New QBAPIV3Cl
    Public ThisIsAWebApp As Boolean = False
    Public ProdPath As String = ""

    Public _IppOauthDeEncrytedRealmProfileStr As String = ""

    Public TheCyberKey As String = "No Key"
    Public TheConsumerKey As String = ""
    Public TheConsumerSecret As String = ""
    Public TheApplicationToken As String = ""
    Dim lblMsgText As String = ""

#End Region

#Region "These Wext QB Feild Name Known At Compile Time"
    ''' <summary>
    ''' qbDoRequest sends this raw XML in preference to its pXML argument and clears the field on
    ''' exit, so a value set here applies to a single request.
    ''' </summary>
    Public RequestMsgSetTempXML As String = ""
    Public iRepFName As Integer = 1


    Public JournalEntryAdd As New Intuit.Ipp.Data.JournalEntry
    Public ORJournalLine As New Intuit.Ipp.Data.JournalEntryLineDetail


    Public ItemNameIfListID(1) As String
    Public ItemNameIfItemXPtr(1) As Integer

    ''' <summary>
    ''' True by default, which routes the query and request code through their Online-specific
    ''' branches, such as the reconnect on certain errors.
    ''' </summary>
    Public DoingQBOE As Boolean = True
    Public DoingSDK As Boolean = True

    Public DescAR(20) As String

    Public QBOEOECon As String = "OE"
    Public cAppName As String = cAppNameOldCon

    Public UsePaymentMethod As String = ""
    Public DataExtMaxLen As Short = 30

#End Region

    Public BillAdd As New Intuit.Ipp.Data.Bill

End Class
