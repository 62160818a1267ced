' Queries and adds QuickBooks Online customers by delegating to the QBAPIV3Cl helper. Each call is
' wrapped in connection opening, debug logging and an On Error handler that reports failures
' through the shared prompt routines. CustomerQuerySub opens the connection, clears its out
' parameters and runs a query by Id or by name. It then walks the returned list, adding each
' customer to the caller's collection and copying its name, Id and SyncToken into the out
' parameters and into the class fields CustomerNm, ListID and EditSequence. CustomerAddSub
' forwards its field values to the helper's add call and judges success by whether a customer
' object comes back. Both methods share Msg, Ern, Erd, RetB and MyTesting with the rest of the
' partial class.
Imports System.Web
Imports System
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Xml.Serialization
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.LinqExtender
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.Exception
Imports DevDefined.OAuth.Consumer
Imports DevDefined.OAuth.Framework
Imports System.Web.ApplicationServices


Partial Public Class QBCommonCL

#Region "Variables"
#End Region

#Region "Customers"
    Function CustomerQuerySub(Optional ByRef pName As String = "", Optional ByRef pMatchCriterion As String = "", _
     Optional ByRef pListID As String = "", _
     Optional ByRef pActive As String = "", Optional ByRef pFromModDate As String = "", Optional ByRef pFromModTime As String = "", _
     Optional ByRef pToModDate As String = "", Optional ByRef pToModTime As String = "", _
      Optional ByRef pUseIteration As Boolean = True, Optional ByRef pIterationMax As Short = 500, _
     Optional ByRef pCol As Collection = Nothing, Optional ByRef pDoReverseIfFails As Boolean = False, _
     Optional ByRef pOutName As String = "", Optional ByRef pDoReverseAlso As Boolean = False, _
     Optional ByRef pOutListID As String = "", Optional ByRef pOutEditSequence As String = "", Optional ByRef pOutRet As Intuit.Ipp.Data.Customer = Nothing, _
     Optional ByRef pOutIsOrigCustNm As Boolean = False, _
     Optional ByRef pIncludeRetElements As String = "", Optional ByRef pAddToIncludes As String = "", _
    Optional ByVal pAddToARandCollection As Boolean = False, _
      Optional ByRef pOutReason As String = "") As Boolean

        Dim lP3F As Integer, lPOF As Boolean
        Dim lQBConnection As Boolean, lMouseUsed As Boolean
        Dim lNumRows As Integer, lIteratorID As String, lIterator As String, lNumCustomersF As Integer, lAggCounterF As Integer
        Dim lConverted As Boolean
        Dim lOrigParentHasChildrenF As Boolean 'need for reverse flow
        Dim lTmpOutName As String, lValA As String, lValB As String, lValC As String, lNewQBCustomerFullName As String, lNewQBCustomerPropertyList As String
        Dim lLastName As String, lLen As Integer, lOrigName As String, lTmpOrigNameStr As String
        Dim lTmpOutListID As String, lTmp2OutListID As String, lTmpOutEditSequence As String, lTmpOutRetObj As Intuit.Ipp.Data.Customer
        Dim lMsg As String, lMatchCriterion As String, lTmpEstatusMessage As String, lTmp1FindValue As String, lTmp2FindValue As String
        Dim lTmpName As String, lName As String
        Dim lSkipName As Boolean, lxAddedCustomerList As Boolean, lHoldHasChildren As Boolean
        Dim lQBFC As QBFileCollectionCLS, lFoundDataF As String, lWasInactiveF As String
        Dim lTmpInactive As String, lItemCB As String, lCLCB As String, lCustomerListCB As String
        Dim lFoundInactiveF As String, lResultStr As String, lRetType As String, lOpType As String, lSaveUseIteration As Boolean
        Dim lInactive As String, lFromModDate As String, lToModDate As String, lFromModTime As String, lToModTime As String
        Dim lTmpDateTimeA As String, lTmpDateTimeB As String
        Dim lRealFN As String, lQBNm As String
        Dim lReopened As Boolean

        Dim lDontSaveInSettings As Boolean

        ' lAggCounterF counts the customers walked in the result loop and is reported in the exit
        ' log, so it has to start at zero on every call.
        lNumCustomersF = 0 : lAggCounterF = 0 : lTmpDateTimeA = "" : lTmpDateTimeB = ""

        ' Every error jumps to HandlerQUIET, except inside the short Resume Next block around the
        ' name reads.
        On Error GoTo HandlerQUIET

        ' Returns False before QBOpen is called, with a reason the caller can show.
        If NotUsingQB Then
            pOutReason = "Not Using QuickBooks "
            GoTo ExitFunction
        End If

        lNewQBCustomerFullName = "" : lNewQBCustomerPropertyList = "" : lCustomerListCB = ""
        lName = pName

        fnDebug("Customer Query Sub Entered " & pName & "," & pMatchCriterion & "," & pListID & ", DoRev=" & pDoReverseIfFails & "/" & pDoReverseAlso)

        lConverted = False
        lTmpName = "" : lPOF = False

        ' The connection is opened before the query; the handler may close and reopen it once for
        ' Online errors.
        QBOpen()

' LoadAll is a restart point used only by the testing branch of the handler (L = 3). The per-pass
' flags are reset here so that a restart starts clean.
LoadAll:
        lNewQBCustomerPropertyList = ""
        lxAddedCustomerList = False
        lSkipName = False


        If Not pUseIteration Then
            lIterator = ""
        Else
            If Val(pIterationMax) <= 0 Then
            End If
            If IsOpeningQB Then
            Else
                If pIterationMax > 0 Then
                Else
                End If
            End If

            If DoingQBOE Then
            Else

                ' Outside Online mode, an empty name together with an empty Id means a list-all
                ' request, which is marked by lIterator = "x".
                If pName = "" Then
                    If pListID = "" Then
                        lIterator = "x"
                    End If
                End If
            End If
        End If

        ' Resetting the out values keeps stale data from a previous call from reaching the caller
        ' when nothing matches. pOutIsOrigCustNm defaults to True.
        pOutListID = "" : pOutName = "" : pOutEditSequence = "" : pOutRet = Nothing : pOutIsOrigCustNm = True
        ' A fresh Customer object is created on each call, so criteria from an earlier query never
        ' carry over.
        Me.CustomerQuery = New Intuit.Ipp.Data.Customer

        ' The caller's collection is cleared when there is no name or no collection. When a name
        ' and a collection are both supplied, existing items are kept and the new matches are
        ' appended after them.
        If pName = "" Or pCol Is Nothing Then
            CollectionClear(pCol)
        Else
            If pName = "" Then
                fnDebug("Customer Query Sub - no name and no collection ")
                GoTo ExitFunction 'can only have one name here
            End If
        End If


        ' lTmpName was set to "" at entry, so lName ends up as pName or as the empty string.
        If pName <> "" Then

            lLen = Len(pName)

            lLastName = ""

            lTmpName = pName
        End If
        lName = lTmpName

        If Len(pName) = 0 Then

            If Len(pName) = 0 Then
                If pListID = "" Then

                    ' The date part comes from pFromModDate and the clock part from pFromModTime,
                    ' each zero-padded to two digits. For example, month 3, day 5 and 9:07:02 give
                    ' "...-03-05 09:07:02". An unparseable or empty date makes CDate raise an
                    ' error, which HandlerQUIET then reports.
                    If pFromModTime <> "" Then
                        If pFromModTime <> "" Then

                            lFromModTime = CStr(Year(CDate(pFromModDate))) & "-" & Format(Month(CDate(pFromModDate)), "00") & "-" & Format(Day(CDate(pFromModDate)), "00") & " " & _
                            Format(Hour(CDate(pFromModTime)), "00") & ":" & _
                            Format(Minute(CDate(pFromModTime)), "00") & ":" & Format(Second(CDate(pFromModTime)), "00")

                        End If
                    ElseIf pFromModDate <> "" Then
                        If pFromModDate <> "" Then
                            ' When only a date is given, the time part becomes the literal
                            ' "000000" with no date prefix.
                            lFromModTime = "00" & "00" & "00"

                        End If
                    End If
                    ' The upper bound follows the same rules as the lower bound: a full date-time
                    ' when a time is supplied, "000000" when only a date is supplied.
                    If pToModTime <> "" Then
                        If pToModTime <> "" Then
                            lToModTime = CStr(Year(CDate(pToModDate))) & "-" & Format(Month(CDate(pToModDate)), "00") & "-" & Format(Day(CDate(pToModDate)), "00") & " " & _
                                                Format(Hour(CDate(pToModTime)), "00") & ":" & _
                                                Format(Minute(CDate(pToModTime)), "00") & ":" & Format(Second(CDate(pToModTime)), "00")
                        End If
                    ElseIf pToModDate <> "" Then
                        If pToModDate <> "" Then
                            lToModTime = "00" & "00" & "00"
                        End If
                    End If

                Else
                End If


            End If
        End If

        If DoingQBOE Then
            Dim xxx = MyTesting
            If lTmpName <> "" And lTmpName <> "" Then

            ElseIf lTmpName <> "" Then
            End If

        Else

            'both to QBOE not set above
            If pListID = "" Then
                If Len(lName) = 0 Or (Len(lName) > 0 And Len(pMatchCriterion) = 0) Then
                    If pActive = "" Then
                    Else
                    End If
                Else
                End If


            End If

        End If

        ' The Id criterion wins over the name. Both name branches set the same exact
        ' FullyQualifiedName, so pMatchCriterion only selects which branch runs.
        If Len(pListID) > 0 Then
            CustomerQuery.Id = pListID

        ElseIf Len(lName) > 0 Then
            If Len(pMatchCriterion) > 0 Then
                CustomerQuery.FullyQualifiedName = lName
            Else
                CustomerQuery.FullyQualifiedName = lName


            End If

        End If


        lResultStr = "" : lIteratorID = ""
        Dim lCustNm As String
        ' lPOF marks that the query call has been reached.
        lPOF = True
        ' The helper receives pName and pListID directly and fills pOutReason. Its result is
        ' stored in the shared QBAPIV3Cl.CustomerRetList, where other code can read it after this
        ' method returns.
        QBAPIV3Cl.CustomerRetList = QBAPIV3Cl.QBAPICustomerQuerySub(pName, pListID, Nothing, "", "", pOutReason)
        If Not QBAPIV3Cl.CustomerRetList Is Nothing Then
            ' The loop variable is the shared field QBAPIV3Cl.CustomerRet, so after the loop that
            ' field holds the last customer returned.
            For Each QBAPIV3Cl.CustomerRet In QBAPIV3Cl.CustomerRetList
                lAggCounterF = lAggCounterF + 1 : lValA = "" : lValB = "" : lValC = "" : lCustNm = "" : CustomerNm = ""

                ' Items are added without a key, so two customers with the same name never collide
                ' in the collection.
                pCol.Add(QBAPIV3Cl.CustomerRet, Nothing, Nothing, Nothing)

                On Error Resume Next
                lCustNm = QBAPIV3Cl.CustomerRet.FullyQualifiedName
                If Not QBAPIV3Cl.CustomerRet.CompanyName Is Nothing Then lCustNm = QBAPIV3Cl.CustomerRet.CompanyName
                lCustNm = QBAPIV3Cl.CustomerRet.FullyQualifiedName
                On Error GoTo HandlerQUIET

                lCustNm = QBAPIV3Cl.CustomerRet.FullyQualifiedName


                If pDoReverseAlso Then
                    If lTmpOrigNameStr <> "" Then
                        If QBAPIV3Cl.CustomerRetList.Count = 1 Then
                            If UCase(lCustNm) = UCase(lTmpOrigNameStr) Then
                                'reverse 
                                pOutIsOrigCustNm = False

                            ElseIf UCase(lCustNm) = UCase(lName) Then
                                pOutIsOrigCustNm = True
                            End If
                        Else
                        End If
                    End If
                End If

                ' These class fields and out parameters are overwritten on each pass. With three
                ' matches, all of them describe the third. SyncToken is kept as EditSequence
                ' because a later update has to send the current token.
                Me.CustomerNm = lCustNm
                ListID = QBAPIV3Cl.CustomerRet.Id
                EditSequence = QBAPIV3Cl.CustomerRet.SyncToken

                pOutName = QBAPIV3Cl.CustomerRet.FullyQualifiedName
                pOutListID = QBAPIV3Cl.CustomerRet.Id
                pOutEditSequence = QBAPIV3Cl.CustomerRet.SyncToken
                pOutRet = QBAPIV3Cl.CustomerRet

                If pAddToARandCollection Then
                    If Not QBAPIV3Cl.AddCustomerToARFromRet(QBAPIV3Cl.CustomerRet, QBAPIV3Cl.CustomerNdx, True, Nothing, True, "", pOutReason) Then
                        If RetB = MsgBoxResult.Cancel Then 'debug,exit
                            GoTo ExitFunction
                        Else
                        End If
                    End If
                End If

            Next QBAPIV3Cl.CustomerRet
        End If

        CustomerQuerySub = Not aIsNothingOrEmpty(QBAPIV3Cl.CustomerRetList, "")

ExitFunction:
        ' The exit log records the result, the reason, how many customers were walked and the last
        ' Id.
        fnDebug("Customer Query Sub end sub " & CustomerQuerySub & " " & pOutReason & " count=" & lAggCounterF & " Out ListId=" & pOutListID)

        Exit Function

' The error number and description go into the class-wide Ern and Erd fields, so callers can
' inspect them after the call.
HandlerQUIET:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Customer Query Sub Err=" & Ern & " " & Erd

        ' L is set to 0 before Stop, so by default execution resumes at the failing statement.
        ' Changing L in the debugger selects 1 (skip the statement), 2 (return the current value)
        ' or 3 (restart at LoadAll).
        If MyTesting Then
            L = 0 : Stop
            If L = 3 Then Resume LoadAll
            If L = 0 Then Resume
            If L = 1 Then Resume Next
            If L = 2 Then Exit Function
        End If


        Debug.Print(Ern & " " & Erd)

        fnDebug(Msg)

        ' In Online mode, these two error numbers trigger a close, a five-second wait and a
        ' reopen, after which Resume reruns the failing statement. lReopened limits this to one
        ' reconnect per call; a second occurrence falls through to the normal report.
        If DoingQBOE Then
            If Ern = -2147220735 Or Ern = -2147220477 Then 'don't want QBOE timeout to omit

                If lReopened Then GoTo SkipOnce
                fnDebug("Re-opening QuickBooks Online ")

                QBClose()
                Sleep(5000)
                lReopened = True

                QBOpen()
                Resume
SkipOnce:

            End If
        End If

        Msg = "Unable to complete Customer Query " & vbCrLf & Msg
        pOutReason = Msg
        DoErrorsNoReturnStd(Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3)
        If RetB = MsgBoxResult.Cancel Then formMainlblMsgText = "Operation aborted (CUQ38)"
        Resume ExitFunction
    End Function

#End Region

    ''' <summary>
    ''' Success means the helper produced a customer in pOutCustomer; the helper's own Boolean
    ''' return, kept in lPOF, does not decide the result. On success, the new customer's Id and
    ''' SyncToken are returned in pOutListID and pOutEditSequence.
    ''' </summary>
    Function CustomerAddSub(ByVal pName As String, Optional ByVal pLName As String = Nothing, Optional ByVal pFName As String = Nothing, Optional ByVal pMName As String = Nothing, _
        Optional ByVal pSalutation As String = "", Optional ByVal pSuffix As String = "", Optional ByVal pCompany As String = Nothing, _
        Optional ByVal pParent As String = Nothing, Optional ByVal pParentId As String = Nothing, Optional ByVal pPhone As String = Nothing, Optional ByVal pPhoneAlt As String = Nothing, _
        Optional ByVal pPhoneMobile As String = Nothing, Optional ByVal pFax As String = Nothing, Optional ByVal pBAddrAR As String() = Nothing, Optional ByVal pSAddrAR As String() = Nothing, _
        Optional ByVal pEmail As String = Nothing, Optional ByVal pWeb As String = Nothing, Optional ByVal pActive As String = Nothing, Optional ByVal pContact As String = Nothing, _
        Optional ByVal pContactAlt As String = Nothing, Optional ByVal pTaxCode As String = Nothing, Optional ByVal pTaxCodeId As String = Nothing, Optional ByVal pTaxItem As String = "", _
        Optional ByVal pNotes As String = Nothing, Optional ByVal pIsJob As Boolean = Nothing, Optional ByVal pBillWithParent As Boolean = Nothing, _
        Optional ByVal pPaymentMethod As String = Nothing, Optional ByVal pPaymentMethodId As String = Nothing, Optional ByVal pTerms As String = Nothing, Optional ByVal pTermsId As String = Nothing, _
        Optional ByVal pDeliveryMethod As String = Nothing, Optional ByVal pResaleNum As String = Nothing, Optional ByVal pAccntNo As String = Nothing, Optional ByVal pCustomerType As String = "", _
        Optional ByRef pOutInCustomerType As String = "", Optional ByVal pOpenBalStr As String = "", Optional ByVal pOpenBalDate As Date = Nothing, Optional ByVal pLimit As String = "", _
        Optional ByVal pType As String = "", Optional ByRef pOutCustomer As Intuit.Ipp.Data.Customer = Nothing, Optional ByRef pOutListID As String = "", Optional ByRef pOutEditSequence As String = "", Optional pRep As String = "", _
        Optional ByVal pPager As String = "", _
    Optional ByVal pCreditCardName As String = "", Optional ByVal pCreditCardAddr As String = "", Optional ByVal pCreditCardPostal As String = "", Optional ByVal pCreditCard As String = "", _
    Optional ByVal pCreditCardDate As String = "", Optional ByVal pCreditCardMM As String = "", Optional ByVal pCreditCardYYYY As String = "", Optional ByRef pOutRetObj As Intuit.Ipp.Data.Customer = Nothing, _
    Optional ByVal pReportErr As Boolean = Nothing, Optional ByVal pNew As Boolean = False, Optional ByVal pAddToARandCol As Boolean = False, _
        Optional ByVal pIsTaxableStr As String = "", Optional ByRef pOutReason As String = "") As Boolean

        Dim lOldDontDoCustomFldsF As Boolean
        Dim lCustomerF As Intuit.Ipp.Data.Customer
        Dim lServiceContext As Intuit.Ipp.Core.ServiceContext
        Dim lDataSvc As Intuit.Ipp.DataService.DataService
        Dim lP4F As Integer = 0, lPorF As String = "", lTmp1FindValue As String = ""
        Dim lPOF As Boolean

        ' All out values are reset first, so a failed add always leaves them empty or Nothing.
        CustomerAddSub = False : lDataSvc = Nothing : lServiceContext = Nothing : pOutReason = "" : pOutListID = "" : pOutEditSequence = "" : pOutCustomer = Nothing : pOutRetObj = Nothing

        On Error GoTo HandlerQUIET

        QBOpen()

        ' pOutReason is forwarded so that the helper's failure text reaches the caller.
        lPOF = QBAPIV3Cl.QBAPICustomerAddSub(pName, "", pOutCustomer, pLName, pFName, pMName, pSalutation, pSuffix, _
                                     pCompany, pParent, pParentId, pPhone, pPhoneAlt, pPhoneMobile, pFax, pBAddrAR, pSAddrAR, pEmail, pWeb, pActive, pContact, pContactAlt, pTaxCode, pTaxCodeId, pIsTaxableStr, _
                                    pNotes, pIsJob, pBillWithParent, pPaymentMethod, pPaymentMethodId, pTerms, pTermsId, _
                                    pDeliveryMethod, pResaleNum, pAccntNo, "", "", pLimit, _
                                    pOpenBalStr, pOpenBalDate, "", "", True, True, pAddToARandCol, pOutReason)
        ' pOutRetObj and pOutCustomer refer to the same customer object.
        CustomerAddSub = (Not pOutCustomer Is Nothing) : pOutRetObj = pOutCustomer
        ' In a single-line If, every statement after Then is conditional. Both assignments
        ' therefore happen only when a customer came back.
        If Not pOutCustomer Is Nothing Then pOutListID = pOutCustomer.Id : pOutEditSequence = pOutCustomer.SyncToken

ExitFunction:
        fnDebug("Customer Add Sub Exit " & CustomerAddSub & " " & pOutReason)

        Exit Function

HandlerQUIET:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Customer Add Sub Err=" & Ern & " " & Erd
        ' In testing mode, Stop breaks into the debugger and Resume retries the failing statement.
        If MyTesting Then Stop : Resume

        ' Outside testing, the error is reported as critical and the method returns False.
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "Hit YES to continue, NO to terminate", 4)
        CustomerAddSub = False : Resume ExitFunction
    End Function

End Class
