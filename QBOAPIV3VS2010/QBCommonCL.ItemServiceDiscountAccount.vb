' Adds service and discount items and accounts, and looks up accounts, by handing each request to
' QBAPIV3Cl and reporting through CommonStubNew. The add and query methods log entry or exit with
' CommonStubNew.fnDebug, make one QBAPIV3Cl call and return its Boolean. Callers read the new
' record's Id and SyncToken, or ListID and EditSequence, from the ByRef outputs, which most
' methods blank first. On error, the handler copies the Err number and text into CommonStubNew.Ern
' and Erd and builds a message into pOutReason. When MyTesting is True it stops with Stop, and in
' most methods the shared CommonStubNew.L value then picks retry, return or carry on.
Imports System.Web
Imports System.Web.HttpContext
Imports System.Web.HttpServerUtility
Imports System.Web.UI.Page

Imports System.Web.SessionState.HttpSessionState
Imports System.Data.SqlClient
Imports System.Security.Cryptography.X509Certificates

Imports System.Runtime.CompilerServices
Imports System.Collections.Generic

Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.Util
Imports Intuit.Ipp.Exception

Partial Public Class QBCommonCL


    ''' <summary>
    ''' Adds a service item through QBAPIV3Cl.QBAPIItemAddSub with ItemTypeEnum.Service. It fills
    ''' the income, expense and asset account (name or id), description, price, cost, tax, parent,
    ''' quantity and SKU slots of that call and passes Nothing or blanks for the rest. The created
    ''' Item, its Id and SyncToken, and any failure text come back through pOutItemRet, pOutId,
    ''' pOutSyncToken and pOutReason.
    ''' </summary>
    Public Function ItemServiceAddSub(ByVal pName As String, ByVal pDesc As String, ByVal pPrice As String, ByVal pAccnt As String, Optional ByVal pAccntId As String = "",
     Optional ByVal pAccntExpense As String = "", Optional ByVal pAccntExpenseId As String = "", Optional ByVal pAccntAsset As String = "", Optional pAccntAssetId As String = "", _
     Optional ByVal pParent As String = "", Optional ByVal pDescPurchase As String = "", Optional ByVal pTax As String = "", Optional ByVal pCost As String = "",
      Optional ByVal pVendor As String = "", Optional ByRef pOutItemRet As Intuit.Ipp.Data.Item = Nothing, Optional ByVal pTaxCode As String = "", Optional ByVal pTaxIncludedStr As String = "", Optional ByVal pUOM As String = "",
        Optional ByVal pQty As String = "", Optional ByRef pOutId As String = "", Optional ByRef pOutSyncToken As String = "", Optional ByVal pSKU As String = "", Optional ByRef pOutReason As String = "") As Boolean

        Dim vRet As Boolean
        Dim vDescHold As String = pDesc

        On Error GoTo LocalError

        ' Outputs are reset before the call, so a failed add leaves blank Id and SyncToken instead
        ' of whatever the caller passed in from an earlier item.
        pOutReason = ""
        pOutItemRet = Nothing

        pOutId = ""
        pOutSyncToken = ""


        CommonStubNew.fnDebug("Item Service Add Sub Entered " & pName & "/" & pParent, 5, False, True, True, False, False)

        Dim vBooleanHold As Integer

        vBooleanHold = 0

        ' pTax and pTaxCode back each other up: whichever is blank takes the other's value, so a
        ' caller may supply either one. Example: pTax "" and pTaxCode "TAX" leaves both as "TAX";
        ' when both are blank they stay blank.
        If pTax = "" Then
            pTax = pTaxCode

        End If

        If pTaxCode = "" Then
            pTaxCode = pTax
        End If

        Dim vFlag As Boolean
        ' vFlag is True when either tax value is "TAX" in any letter case, or when
        ' QBAPIV3Cl.QBCountry is anything but "US". Example: country "US" with tax code "NON"
        ' gives False, while any other country gives True whatever the codes say. It goes into the
        ' slot right after pTaxIncludedStr.
        vFlag = UCase(pTaxCode) = "TAX" OrElse UCase(pTax) = "TAX" OrElse QBAPIV3Cl.QBCountry <> "US"


        ' The call is positional, so the argument order must match QBAPIItemAddSub's parameter
        ' list exactly; adding or moving one value shifts every later slot, including the ByRef
        ' pOutId, pOutSyncToken and pOutReason near the end.
        vRet = QBAPIV3Cl.QBAPIItemAddSub(pOutItemRet, pName, ItemTypeEnum.Service, pAccnt, pAccntId, pAccntExpense, pAccntExpenseId,
                                         pAccntAsset, pAccntAssetId, pDesc, pDescPurchase, pPrice, pCost, pTaxCode,
                                         Nothing, Nothing, Nothing, pTaxIncludedStr, vFlag, Nothing,
                                         Nothing, Nothing, Nothing, pParent, Nothing, pQty, Nothing, False,
                                         True, "", System.DateTime.MinValue, Nothing, pOutId, pOutSyncToken, pSKU, pOutReason)

        CommonStubNew.fnDebug("Items Service add sub - exit " & CStr(vRet) & " " & pOutReason & " Item=" & pName & " Id=" & pOutId & "  Sync=" & pOutSyncToken, 5, False, True, True, False, False)


        Return vRet


' vRet keeps whatever it held when the error was raised, False if the add call never returned. In
' testing, after Stop, CommonStubNew.L set to 0 retries the failing line, 1 returns vRet, and 2
' resumes at the next line.
LocalError:
        CommonStubNew.Ern = Err.Number
        CommonStubNew.Erd = Err.Description


        CommonStubNew.Msg = "Item Service Add Sub err=" & CStr(CommonStubNew.Ern) & " " & CommonStubNew.Erd & "/" & CommonStubNew.WhereAt
        If MyTesting = True Then

            CommonStubNew.L = 0
            Stop
            If CommonStubNew.L = 0 Then Resume
            If CommonStubNew.L = 1 Then
                Return vRet
            ElseIf CommonStubNew.L = 2 Then
                Resume Next
            End If
        End If

        ' Outside testing the message gets a prefix, is copied to pOutReason and is shown with
        ' DoErrorsNoReturnStd. If the user answers Cancel (CommonStubNew.RetB), the main form's
        ' status text reports the abort, and the function then ends returning vRet.
        CommonStubNew.Msg = "Unable to complete Item Service Add " & vbCrLf & CommonStubNew.Msg
        pOutReason = CommonStubNew.Msg
        CommonStubNew.DoErrorsNoReturnStd(CommonStubNew.Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)
        If CommonStubNew.RetB = MsgBoxResult.Cancel Then
            CommonStubNew.formMainlblMsgText = "Operation aborted (ISAS38)"
        End If


    End Function
    '' Old name for Item Service Add Have to leave for now
    Public Function ItemServiceAddSubOld(ByVal pName As String, ByVal pDesc As String, ByVal pPrice As String, ByVal pAccnt As String, Optional ByVal pAccntId As String = "",
                 Optional ByVal pAccntExpense As String = "", Optional ByVal pAccntExpenseId As String = "", Optional ByVal pAccntAsset As String = "", Optional pAccntAssetId As String = "", _
                 Optional ByVal pParent As String = "", Optional ByVal pDescPurchase As String = "", Optional ByVal pTax As String = "", Optional ByVal pCost As String = "",
                  Optional ByVal pVendor As String = "", Optional ByRef pOutItemRet As Intuit.Ipp.Data.Item = Nothing, Optional ByVal pTaxCode As String = "",
            Optional ByVal pUOM As String = "", Optional ByVal pQty As String = "", Optional ByRef pOutId As String = "", Optional ByRef pOutSyncToken As String = "",
            Optional ByRef pOutReason As String = "") As Boolean
        ' Keeps the earlier signature callable: it performs no add, returns False and leaves every
        ' ByRef output as the caller passed it.
        Return False

    End Function
    ''' <summary>
    ''' Adds a discount item with ItemTypeEnum.Discount through the same QBAPIItemAddSub call,
    ''' passing only name, income account, description, price, tax and parent. The created item is
    ''' written into the shared QBAPIV3Cl.ItemServiceRet instead of a caller output. The Id and
    ''' SyncToken slots get literal blanks, so the caller learns only the Boolean and pOutReason.
    ''' </summary>
    Public Function ItemDiscountAddSub(ByRef pName As String, ByRef pDesc As String, ByRef pPrice As String, ByRef pAccnt As String,
                                       Optional ByRef pAccntExpense As String = "", Optional ByRef pParent As String = "", Optional ByRef pTax As String = "",
                                   Optional ByRef pCost As String = "", Optional ByRef pOutReason As String = "") As Boolean
        Dim vRet As Boolean
        Dim vRetHold As Boolean

        On Error GoTo LocalError


        CommonStubNew.fnDebug("Item Discount Add Sub Entered " & pName & "/" & pParent, 5, False, True, True, False, False)


        vRet = QBAPIV3Cl.QBAPIItemAddSub(QBAPIV3Cl.ItemServiceRet, pName, ItemTypeEnum.Discount, pAccnt, Nothing, Nothing, Nothing,
                                         Nothing, Nothing, pDesc, Nothing, pPrice, Nothing, pTax,
                                         Nothing, Nothing, Nothing, "", Nothing, Nothing,
                                         Nothing, Nothing, Nothing, pParent, Nothing, Nothing, Nothing, False,
                                         True, "", System.DateTime.MinValue, Nothing, "", "", "", pOutReason)

        CommonStubNew.fnDebug("Items Discount add sub - exit " & CStr(vRet), 5, False, True, True, False, False)
        Return vRet

LocalError:

        CommonStubNew.Ern = Err.Number
        CommonStubNew.Erd = Err.Description


        CommonStubNew.Msg = "Item Discount Add Sub err=" & CStr(CommonStubNew.Ern) & " " & CommonStubNew.Erd & "/" & CommonStubNew.WhereAt
        ' Errors numbered qbErrNotInVer are skipped with Resume Next before any reporting, so
        ' execution carries on after the failing line.
        If Err.Number = qbErrNotInVer Then
            Resume Next
        End If
        If MyTesting = True Then
            Stop
            Exit Function
            Resume

        End If

        CommonStubNew.Msg = "Unable to complete Item Discount Add " & vbCrLf & CommonStubNew.Msg
        pOutReason = CommonStubNew.Msg
        CommonStubNew.DoErrorsNoReturnStd(CommonStubNew.Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, _
                                          False, False, True, 1, True, Nothing)
        If CommonStubNew.RetB = MsgBoxResult.Cancel Then
            CommonStubNew.formMainlblMsgText = "Operation aborted (ISAS38)"
        End If
    End Function

    ''' <summary>
    ''' Adds an account through QBAPIV3Cl.QBAPIAccountAddSub, which fills pOutListID,
    ''' pOutEditSequence and pOutRetObj and receives pAddParents unchanged. The callee takes the
    ''' bank number before the description, the reverse of this signature's order, so keep that
    ''' mapping when editing the call. The opening balance amount and date pass through as the
    ''' caller's strings.
    ''' </summary>
    Public Function AccountAddSub(ByVal pName As String, ByVal pType As AccountTypeEnum, Optional ByVal pAccNum As String = "",
                                      Optional ByVal pDesc As String = "", Optional ByVal pBankNum As String = "", Optional ByVal pParent As String = "",
                                      Optional ByVal pTypeStr As String = "", Optional ByVal pOpenBalAmtStr As String = "",
                                      Optional ByVal pOpenBalDateStr As String = "",
                                      Optional ByRef pOutRetObj As Account = Nothing,
                                      Optional ByRef pOutListID As String = "", Optional ByRef pOutEditSequence As String = "", Optional pAddParents As Boolean = True,
                                      Optional ByRef pOutReason As String = "") As Boolean

        Dim vRet As Boolean
        Dim vHold As String = ""
        ' vLevel is Static, so its value persists across calls on the instance; this body only
        ' reads it for the exit log and sets it back to 0 on error.
        Static vLevel As Integer = 0

        On Error GoTo LocalError

        pOutReason = ""

        pOutListID = ""
        pOutEditSequence = ""
        pOutRetObj = Nothing
        vRet = QBAPIV3Cl.QBAPIAccountAddSub(pName, pType, pAccNum, pBankNum, pDesc, pParent,
        pOpenBalAmtStr, pOpenBalDateStr, pOutListID, pOutEditSequence,
                                            pOutRetObj, pAddParents, pOutReason)

' Both the normal path and the non-testing error path reach Leave, so the exit log records the
' result and reason in either case.
Leave:
        CommonStubNew.fnDebug("QBCom Account Add Sub exit " & CStr(vRet) & " " & pOutReason & " Level=" & CStr(vLevel), 5, False, True, True, False, False)
        Return vRet


LocalError:
        CommonStubNew.Ern = Err.Number
        CommonStubNew.Erd = Err.Description
        CommonStubNew.Msg = "Account Add Sub Err=" & CStr(CommonStubNew.Ern) & " " & CommonStubNew.Erd
        If MyTesting = True Then
            CommonStubNew.L = 0
            Stop
            If CommonStubNew.L = 0 Then
                Resume
            ElseIf CommonStubNew.L = 1 Then
                Return False
            ElseIf CommonStubNew.L = 2 Then
                Resume Next
            End If

        End If

        ' On an error outside testing, the reason is filled, vLevel is cleared and control resumes
        ' at Leave. The function then returns vRet, which is still False when the add call itself
        ' raised.
        CommonStubNew.Msg = "An internal error has prevented this account add from working " & CommonStubNew.Msg
        pOutReason = CommonStubNew.Msg
        vLevel = 0
        Resume Leave
    End Function

    ''' <summary>
    ''' Looks up accounts through QBAPIV3Cl.QBAPIAccountQuerySub by full name, name or ListID,
    ''' optionally narrowed by type and by pActiveStr ("true" by default). It returns True when at
    ''' least one account comes back, and puts the first match's Id and SyncToken into pOutListID
    ''' and pOutEditSequence. pCol and pDoCol are passed to the callee together with the shared
    ''' theContext.
    ''' </summary>
    Public Function AccountQuerySub(Optional ByRef pCol As Collection = Nothing, Optional ByVal pFullName As String = "", Optional ByVal pName As String = "",
                                        Optional ByVal pType As String = "",
                            Optional ByVal pIncludedElements As String = "FullyQualifiedName,Name,Desc,AccountType,IsActive,ParentRef,ListID",
                            Optional ByVal pUseIncludedElements As Boolean = True,
                            Optional ByVal pDoCol As Boolean = True, Optional ByVal pListID As String = "", Optional ByVal pAddToCol As Boolean = False,
                                   Optional ByRef pOutListID As String = "", Optional ByRef pOutEditSequence As String = "", Optional ByVal pActiveStr As String = "true",
                                    Optional ByRef pOutReason As String = "") As Boolean

        Dim vRet As Boolean

        Dim vList As List(Of Intuit.Ipp.Data.Account)
        Dim vObj As Intuit.Ipp.Data.Account

        CommonStubNew.fnDebug("Account Query Sub Entered ", 5, False, True, True, False, False)
        On Error GoTo LocalError

        pOutReason = ""

        pOutEditSequence = ""
        pOutListID = ""

        vList = Nothing
        Dim vHold As String
        vHold = pIncludedElements
        ' pCol is cleared when it is Nothing, or when a collection is wanted and no ListID, name
        ' or full name is given (a list-everything query). A keyed lookup into an existing
        ' collection keeps its earlier contents.
        If pCol Is Nothing OrElse (pDoCol = True AndAlso pListID = "" AndAlso pName = "" AndAlso pFullName = "") Then
            CommonStubNew.CollectionClear(pCol)

        End If

        If pCol Is Nothing Then pCol = New Collection

        ' For an unkeyed query the collection is emptied again under a temporary handler: an error
        ' from Count or Clear jumps to Skip, which restores LocalError and resumes at SkipDone.
        ' Unless pAddToCol is True, pCol is then replaced with a new Collection, so the caller's
        ' ByRef variable ends up pointing at a fresh, empty one.
        If pFullName = "" AndAlso pName = "" AndAlso pListID = "" Then
            Dim vCnt As Short
            On Error GoTo Skip
            vCnt = pCol.Count
            pCol.Clear()
            GoTo SkipDone
Skip:
            On Error GoTo LocalError
            Resume SkipDone
SkipDone:
            On Error GoTo LocalError
            If pAddToCol = False Then pCol = New Collection

        End If

        vList = QBAPIV3Cl.QBAPIAccountQuerySub(pFullName, pName, theContext, pListID, Nothing, pType, Nothing, "", "", False, pDoCol, pCol, pActiveStr, _
                                               pOutReason)

        ' A Nothing list gets the sought names prefixed to the callee's reason and leaves vRet
        ' False. An empty list also gives False. With one or more accounts only the first is
        ' reported: a full-name match that returns two accounts yields True and the first one's Id
        ' and SyncToken.
        If vList Is Nothing Then
            pOutReason = "Account not found " & pFullName & "/" & pName & " " & pOutReason
        Else


            If pDoCol = True Then
                If pCol Is Nothing Then pCol = New Collection
            End If
            vObj = Nothing
            If vList Is Nothing OrElse vList.Count <= 0 Then
                vRet = False

            Else

                vRet = True


                pOutListID = vList.Item(0).Id
                pOutEditSequence = vList.Item(0).SyncToken

            End If


        End If

' LeaveP is reached from the normal path and from the non-testing error path; it logs the result,
' the reason and either the list count or that the list was Nothing.
LeaveP:
        Dim vSDebug As String
        vSDebug = " Account List is nothing"
        If vList IsNot Nothing Then vSDebug = " ListCnt=" & CStr(vList.Count)

        CommonStubNew.fnDebug("Account Query Sub Exit " & CStr(vRet) & " " & pOutReason & vSDebug, 5, False, True, True, False, False)
        Return vRet
LocalError:
        CommonStubNew.Ern = Err.Number
        CommonStubNew.Erd = Err.Description
        CommonStubNew.Msg = "Account Query Subt Err=" & CStr(CommonStubNew.Ern) & " " & CommonStubNew.Erd
        If MyTesting = True Then
            ' In testing, qbErrNotInVer errors carry on at the next line before Stop is reached;
            ' otherwise CommonStubNew.L chooses retry, return False or continue as in the other
            ' methods.
            If CommonStubNew.Ern = qbErrNotInVer Then
                Resume Next
            End If
            CommonStubNew.L = 0
            Stop
            If CommonStubNew.L = 0 Then
                Resume
            ElseIf CommonStubNew.L = 1 Then
                Return False
            ElseIf CommonStubNew.L = 2 Then
                Resume Next
            End If
        End If
        ' Outside testing the error is shown with DoErrorsNoReturn and control resumes at LeaveP,
        ' so the function returns vRet as it stood when the error was raised.
        pOutReason = CommonStubNew.Msg
        CommonStubNew.DoErrorsNoReturn(CommonStubNew.Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & CommonStubNew.Msg, "Hit YES to continue, NO to terminate", 4, 7, False, False, True, 1, True, Nothing)
        Resume LeaveP

    End Function

End Class
