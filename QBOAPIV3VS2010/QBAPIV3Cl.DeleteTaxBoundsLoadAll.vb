' Manages the in-memory account, tax code, tax rate and payment method arrays that mirror the
' QuickBooks Online company, and deletes entities through the shared data service. Account type
' lookups search the parallel account arrays first, then optionally the cached account collection,
' then optionally the service, and write a queried account back into the same slot of every
' parallel array. The Check...Bounds functions size each group of parallel arrays together, so one
' index addresses one record across the whole group. ClearAll empties every cached list, and
' LoadAll refills them after it. Deletion handles one object at a time, and a list wrapper
' collects the outcome of each item.
Imports System
Imports System.Collections.ObjectModel
Imports System.Security.Cryptography
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Core.Configuration
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.QueryFilter
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.LinqExtender
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Xml.Linq
Imports System.Web

Partial Public Class QBAPIV3Cl

  ''' <summary>
  ''' Returns the account type for a name, or -1 when nothing matches. pOutNdx reports the array
  ''' slot used, and pOutAccntTypeStr is filled only when a slot is known.
  ''' </summary>
  Public Function GetAccntTypeFromArray(ByVal pAccnt As String,
                             Optional ByRef pOutAccntTypeStr As String = "",
                             Optional ByRef pOutNdx As Integer = -3,
                             Optional ByVal pDoQueryCollectionIfNotFnd As Boolean = False,
                             Optional ByVal pDoQueryIfNotFnd As Boolean = False,
                             Optional ByVal pDoQueryAlways As Boolean = False,
                             Optional ByRef pOutReason As String = "") As AccountTypeEnum

    Dim i As Integer = 0
    Dim myStrU As String = ""
    Dim myStrU2 As String = ""
    ' -1 is the "not found" value that the later query test checks with "< 0".
    GetAccntTypeFromArray = -1
    On Error GoTo DoErr

    pOutReason = ""
    ' The exact match runs on the untrimmed name, before the Trim below. The case-insensitive scan
    ' that follows catches names that differ only by padding or case.
    pOutNdx = Array.IndexOf(AccountFNAR, pAccnt)
    pAccnt = Trim(pAccnt)

    ' A blank name returns -1 with the reason "Is Blank " and does no lookup.
    If pAccnt = "" Then

      pOutReason = "Is Blank "
      Exit Function

    Else

      myStrU = UCase(pAccnt)

      If pDoQueryAlways = False Then

        If pOutNdx < 0 Then

          ' Scans slots 0 through UBound-1, and the first case-insensitive match wins, so with
          ' duplicates the lower index is used.
          For i = 0 To UBound(AccountFNAR) - 1

            myStrU2 = UCase(AccountFNAR(i))

            If myStrU = myStrU2 Then

              pOutNdx = i
              Exit For

            End If

          Next i

        End If

        ' A match on FullyQualifiedName in the collection yields a type but no array slot, so
        ' pOutNdx stays negative and the type string output is not set.
        If pDoQueryCollectionIfNotFnd = True Then

          If pOutNdx < 0 Then

            If AccountCollection IsNot Nothing Then

              Dim thisAccount As Account
              Dim anAccount As Account
              Dim j As Integer = 0

              For Each anAccount In AccountCollection

                thisAccount = anAccount

                myStrU2 = UCase(thisAccount.FullyQualifiedName)

                If myStrU = myStrU2 Then

                  GetAccntTypeFromArray = thisAccount.AccountType
                  Exit For

                End If

                j = j + 1

              Next

            End If  'If AccountCollection isn't Nothing then

          End If

        End If

      End If

      ' A found slot overrides any type taken from the collection.
      If pOutNdx > -1 Then

        GetAccntTypeFromArray = AccountTypeAR(pOutNdx)

      End If

      ' The service query runs when it is forced, or when it is requested and both searches
      ' failed.
      If pDoQueryAlways = True OrElse (pDoQueryIfNotFnd = True AndAlso GetAccntTypeFromArray < 0) Then

        Dim ndxToUse As Integer
        Dim RetAccount As List(Of Intuit.Ipp.Data.Account)

        ' An existing slot is refreshed in place. Otherwise the record goes into the next free
        ' slot, AccountNdx, which is advanced afterwards.
        ndxToUse = pOutNdx

        If ndxToUse < 0 Then

          ndxToUse = AccountNdx

        End If

        RetAccount = QBAPIAccountQuerySub("", pAccnt, Nothing, Nothing, Nothing, Nothing, Nothing, "", "", False, False, Nothing, "true", pOutReason)

        If aIsNothingOrEmpty(RetAccount, "") = False Then 'it was in the list now fill it in

          AccountCollection.Add(AccountRet, AccountRet.FullyQualifiedName)
          AccountsListOf.Add(AccountRet)

          ' Grows all the parallel account arrays when the next free slot is past the end, so the
          ' writes below stay in range. The new upper bound requested is AccountNdx + 10.
          If AccountNdx > UBound(AccountNameAR) Then

            Dim CTB As Boolean = False
            Dim newIV As Integer = 50
            Dim newIR As Integer = 20
            Dim newIndx As Integer = AccountNdx + 10

            Dim Force As Boolean = False
            Dim MkNoth As Boolean = False

            CheckAccountBounds(CTB, newIV, newIR, newIndx, Force, MkNoth, "")

          End If

          AccountFNAR(ndxToUse) = AccountRet.FullyQualifiedName
          AccountNameAR(ndxToUse) = AccountRet.Name
          AccountTypeAR(ndxToUse) = AccountRet.AccountType
          AccountTypeStrAR(ndxToUse) = AccountRet.AccountType.ToString
          If AccountRet.AccountSubType IsNot Nothing Then

            AccountSubTypeStrAR(ndxToUse) = AccountRet.AccountSubType.ToString

          End If
          ' QBGetVal copies the optional account number and description into their arrays.
          QBGetVal(AccountRet.AcctNum, AccountNumAR(ndxToUse), False, False, False)
          QBGetVal(AccountRet.Description, AccountDescAR(ndxToUse), False, False, False)

          GetAccntTypeFromArray = AccountTypeAR(ndxToUse)
          pOutAccntTypeStr = AccountTypeStrAR(ndxToUse)

          ' Only a newly used slot advances AccountNdx; refreshing a slot that was already found
          ' leaves the count unchanged.
          If pOutNdx > -1 Then

            i = i

          Else

            AccountNdx = AccountNdx + 1

          End If
          pOutNdx = ndxToUse

        End If

      End If

      If pOutNdx > -1 Then

        pOutAccntTypeStr = AccountTypeStrAR(pOutNdx)

      End If

    End If

EndIt:
    Exit Function

DoErr:

    ' Builds the message with the error number in both decimal and hex.
    Ern = Err.Number : Erd = Err.Description : Msg = "Get Accnt Type From Array Err=" & Ern & " hex(" & Hex(Ern) & ") " & Erd

    ' In testing mode the debugger stops, and Resume retries the failing statement.
    If MyTesting = True Then

      Debugger.Break()
      Resume
      pOutReason = Msg
      Resume EndIt

    End If

    pOutReason = Msg : DoErrorsNoReturnCancelStop(Msg, "ERROR", "Hit YES to continue, NO to terminate, Cancel to STOP process", 3, 7, False, False, True, 1, True, Nothing)

    ' After the error dialog, the SKIPSPLs and bAnyTransErrs flags are cleared and the message is
    ' returned as the reason.
    SKIPSPLs = False
    bAnyTransErrs = False

    pOutReason = Msg

    ' RetB holds the dialog choice. On Cancel the main form message text is set and the function
    ' exits with whatever type had been set so far.
    If RetB = vbCancel Then

      formMainlblMsgText = "Operation Canceled Amazon New Settlement Process (GAFFA23990)"

      Exit Function

    End If

    Resume EndIt

  End Function

  ''' <summary>
  ''' Deletes each object in pList through QBAPIDeleteObjectSub, counting successes and failures and
  ''' appending each failure reason to pOutReason. pResultAR(i) is True for the i-th list item that
  ''' was deleted; skipped and failed items stay False. The function returns True once the loop
  ''' ends, so callers must read the counts and the result array for the outcome.
  ''' </summary>
  Public Function QBAPIDeleteFromListSub(ByVal pList As List(Of Object),
                       Optional ByVal pFormat As String = "",
                       Optional ByVal pStopOnFirstErr As Boolean = False,
                       Optional ByRef pResultAR() As Boolean = Nothing,
                       Optional ByRef pOutDelCnt As Integer = 0,
                       Optional ByRef pOutNotDelCnt As Integer = 0,
                       Optional ByVal pDoTypesAR() As Object = Nothing,
                       Optional ByRef pOutReason As String = "") As Object

    Dim i As Integer
    Dim j As Integer
    Dim myMsg As String = ""
    Dim mylocReason As String = ""

    pOutReason = ""

    ' ReDim with upper bound Count gives Count+1 slots, so every list position from 0 has a flag.
    ' For example, 3 items give slots 0 to 3.
    ReDim pResultAR(pList.Count)

    pOutDelCnt = 0
    pOutNotDelCnt = 0

    i = 0

    For Each anObj In pList

      ' When a type filter is given, items whose late-bound type property is not in pDoTypesAR are
      ' skipped. Skipped items still advance i, which keeps pResultAR aligned with the positions
      ' in pList.
      If pDoTypesAR IsNot Nothing AndAlso pDoTypesAR.Length > 0 Then

        j = Array.IndexOf(pDoTypesAR, anObj.type)

        If j < 0 Then

          i = i + 1

          Continue For

        End If

      End If

      If Not QBAPIDeleteObjectSub(anObj, pFormat, mylocReason) Then

        pOutReason = pOutReason + mylocReason & " "

        pOutNotDelCnt = pOutNotDelCnt + 1
        ' With pStopOnFirstErr set, later items are neither attempted nor counted.
        If pStopOnFirstErr = True Then Exit For

      Else

        pResultAR(i) = True
        pOutDelCnt = pOutDelCnt + 1

      End If

      i = i + 1

    Next

    Return True

  End Function

  ''' <summary>
  ''' Deletes one entity through TheDataService and returns True on success. It returns False when
  ''' the object is Nothing or the delete throws, with the reason in pOutReason. The service context
  ''' is created on demand through QBAPIHouseKeeper, and the serialization format is set before the
  ''' call.
  ''' </summary>
  Public Function QBAPIDeleteObjectSub(ByVal pObj As Object, Optional ByVal pFormat As String = "", Optional ByRef pOutReason As String = "") As Object

    Dim j As Integer = 0
    Dim thisEntity As Intuit.Ipp.Data.IEntity
    Dim myMsg As String = ""

    pOutReason = ""

    If pObj Is Nothing Then

      pOutReason = "Object is nothing "
      Return False

    End If

    If theContext Is Nothing Then

      If QBAPIHouseKeeper(TheRealmID, accessToken, accessTokenSecret, consumerKey, TheConsumerSecret, theContext, TheDataService, False, Nothing, pOutReason) = False Then

        Return Nothing

      End If

    End If

    ' A format starting with "J" selects JSON and one starting with "X" selects XML. Any other
    ' non-blank value leaves the current format, and a blank value resets it to XML. Request and
    ' response are always set together so they match.
    If pFormat <> "" Then

      Try

        If pFormat.StartsWith("J") Then

          theContext.IppConfiguration.Message.Request.SerializationFormat = SerializationFormat.Json
          theContext.IppConfiguration.Message.Response.SerializationFormat = SerializationFormat.Json

        ElseIf pFormat.StartsWith("X") Then

          theContext.IppConfiguration.Message.Request.SerializationFormat = SerializationFormat.Xml
          theContext.IppConfiguration.Message.Response.SerializationFormat = SerializationFormat.Xml

        End If

      Catch ex As Exception

        ' The reason keeps the deepest of up to two nested exception messages.
        pOutReason = ex.Message

        If ex.InnerException IsNot Nothing AndAlso ex.InnerException.Message IsNot Nothing Then

          pOutReason = ex.InnerException.Message

        End If

        If ex.InnerException IsNot Nothing AndAlso ex.InnerException.InnerException IsNot Nothing AndAlso ex.InnerException.InnerException.Message IsNot Nothing Then

          pOutReason = ex.InnerException.InnerException.Message

        End If

      End Try

    Else

      theContext.IppConfiguration.Message.Request.SerializationFormat = SerializationFormat.Xml
      theContext.IppConfiguration.Message.Response.SerializationFormat = SerializationFormat.Xml

    End If

    ' The object must implement IEntity, because the delete is typed as IEntity.
    thisEntity = pObj

    If theContext Is Nothing Then

      If QBAPIHouseKeeper(TheRealmID, accessToken, accessTokenSecret, consumerKey, TheConsumerSecret, theContext, TheDataService, False, Nothing, pOutReason) = False Then

        Return False

      End If

    End If

    Try

      ' The service result goes into V. Success means only that no exception was thrown.
      V = TheDataService.Delete(Of IEntity)(thisEntity)

      Return True

    Catch ex As Exception

      pOutReason = ex.Message

      If ex.InnerException IsNot Nothing AndAlso ex.InnerException.Message IsNot Nothing Then

        pOutReason = ex.InnerException.Message

      End If

      If ex.InnerException IsNot Nothing AndAlso ex.InnerException.InnerException IsNot Nothing AndAlso ex.InnerException.InnerException.Message IsNot Nothing Then

        pOutReason = ex.InnerException.InnerException.Message

      End If

    End Try

    Return False

  End Function

  ''' <summary>
  ''' Makes sure the three parallel tax code arrays (names, IDs, sync tokens) can hold index
  ''' TaxCodeNdx, or pVal when pVal is 0 or more. All three grow together with ReDim Preserve. pNew,
  ''' or arrays not yet created, restart the index at 0 and allocate pInitVal+1 slots. pMakeNothing
  ''' then drops the arrays entirely.
  ''' </summary>
  Public Shared Function CheckTaxCodeBounds(Optional ByRef pNew As Boolean = False,
                                       Optional ByRef pInitVal As Integer = 10,
                                       Optional ByVal pIncrVal As Integer = 10,
                                       Optional ByVal pVal As Integer = -33,
                                       Optional ByVal pForceReDim As Boolean = False,
                                       Optional ByVal pMakeNothing As Boolean = False,
                     Optional ByRef pOutReason As String = "") As Boolean

    On Error GoTo DoErr

    Dim TheVal As Integer = TaxCodeNdx
    Dim ndxToCompare As Integer = TaxCodeNdx
    Dim TopNdx As Integer

    If pVal > -1 Then

      TheVal = pVal
      ndxToCompare = pVal

    End If

    If pNew OrElse TaxCodeAR Is Nothing Then

      TaxCodeNdx = 0
      TopNdx = pInitVal
      ReDim TaxCodeAR(TopNdx)
      ReDim TaxCodeIDAR(TopNdx)
      ReDim TaxCodeSyncTokenAR(TopNdx)

    Else

      ' Worked case: with TaxCodeNdx 10, upper bound 10 and pIncrVal 10, TheVal 10 >= 10, so
      ' TopNdx is 20 and all three arrays are preserved up to index 20. When TheVal is below the
      ' upper bound, nothing is resized.
      TopNdx = TheVal + pIncrVal

      If TheVal >= UBound(TaxCodeAR) OrElse pForceReDim Then

        ' Forcing resizes to exactly TheVal, which can shrink the arrays. A forced pVal smaller
        ' than TaxCodeNdx also pulls TaxCodeNdx back to it.
        If pForceReDim OrElse TheVal > TopNdx Then

          If pForceReDim AndAlso pVal > -1 AndAlso pVal < TaxCodeNdx Then

            TaxCodeNdx = pVal

          End If

          TopNdx = TheVal

        ElseIf TopNdx < TaxCodeAR.Length - 1 Then

          TopNdx = TaxCodeAR.Length + 5

        End If

        ReDim Preserve TaxCodeAR(TopNdx)
        ReDim Preserve TaxCodeIDAR(TopNdx)
        ReDim Preserve TaxCodeSyncTokenAR(TopNdx)

      End If

    End If

    ' Clearing runs after any sizing. ClearAll passes pNew with -1, which first creates empty
    ' arrays and then sets them to Nothing. -999 marks that there is no current tax code.
    If pMakeNothing = True Then


      TaxCodeAR = Nothing
      TaxCodeIDAR = Nothing
      TaxCodeSyncTokenAR = Nothing

      TaxCodeNdx = 0
      ThisTaxCodeNdx = -999

    End If

    Return True

DoErr:

    Ern = Err.Number : Erd = Err.Description : Msg = "Check TaxCode Bounds Err=" & Ern & " " & Erd

    ' In testing mode the debugger stops and Resume retries the failing statement. Otherwise the
    ' error is reported and False is returned.
    If MyTesting = True Then

      Debugger.Break()
      Resume

    End If

    pOutReason = Msg : DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate",
                                        4, 7, False, False, True, 1, True, Nothing)

    Return False

  End Function

  ''' <summary>
  ''' Uses the same sizing rules as CheckTaxCodeBounds for the tax rate name, ID and value arrays,
  ''' with 20 as the default initial size and step.
  ''' </summary>
  Public Shared Function CheckTaxRateBounds(Optional ByRef pNew As Boolean = False,
                                       Optional ByRef pInitVal As Integer = 20,
                                       Optional ByVal pIncrVal As Integer = 20,
                                       Optional ByVal pVal As Integer = -33,
                                       Optional ByVal pForceReDim As Boolean = False,
                                       Optional ByVal pMakeNothing As Boolean = False,
                      Optional ByRef pOutReason As String = "") As Boolean

    On Error GoTo DoErr

    Dim TheVal As Integer = TaxRateNdx
    Dim ndxToCompare As Integer = TaxRateNdx
    Dim TopNdx As Integer

    If pVal > -1 Then

      TheVal = pVal
      ndxToCompare = pVal

    End If

    If pNew OrElse TaxRateNmAR Is Nothing Then

      TaxRateNdx = 0
      TopNdx = pInitVal
      ReDim TaxRateNmAR(TopNdx)
      ReDim TaxRateIdAR(TopNdx)
      ReDim TaxRateValAR(TopNdx)

    Else

      TopNdx = TheVal + pIncrVal

      If TheVal >= UBound(TaxRateNmAR) OrElse pForceReDim Then

        If pForceReDim OrElse TheVal > TopNdx Then

          If pForceReDim AndAlso pVal > -1 AndAlso pVal < TaxRateNdx Then

            TaxRateNdx = pVal

          End If

          TopNdx = TheVal

        ElseIf TopNdx < TaxRateNmAR.Length - 1 Then

          TopNdx = TaxRateNmAR.Length + 5

        End If

        ReDim Preserve TaxRateNmAR(TopNdx)
        ReDim Preserve TaxRateIdAR(TopNdx)
        ReDim Preserve TaxRateValAR(TopNdx)

      End If

    End If

    If pMakeNothing = True Then

      TaxRateNmAR = Nothing
      TaxRateIdAR = Nothing
      TaxRateValAR = Nothing
      ThisTaxRateNdx = -999
      TaxRateNdx = 0

    End If

    Return True

DoErr:

    Ern = Err.Number : Erd = Err.Description : Msg = "Check TaxRate Bounds Err=" & Ern & " " & Erd

    If MyTesting = True Then

      Debugger.Break()
      Resume

    End If

    pOutReason = Msg : DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, "Hit YES to continue, NO to terminate",
                                        4, 7, False, False, True, 1, True, Nothing)

    Return False

  End Function

  ''' <summary>
  ''' Empties every cached list. Each bounds call, with pNew and pMakeNothing set, drops that list's
  ''' arrays and resets its index, and the matching collections are then set to Nothing. The payment
  ''' method arrays are not touched here.
  ''' </summary>
  Public Sub ClearAll()

    CheckAccountBounds(True, -1, 20, -33, False, True, "")
    AccountCollection = Nothing
    AccountsListOf = Nothing

    CheckClassBounds(True, -1, 20, -33, False, True)
    ClassCollection = Nothing

    CheckCustomerBounds(True, -1, 100, -33, False, True, "")
    CustomerCollection = Nothing

    CheckDepartmentBounds(True, -1, 10, -33, False, True, "")
    DepartmentCollection = Nothing

    CheckEmployeeBounds(True, -1, 20, -33, False, True)
    EmployeeCollection = Nothing

    CheckItemXBounds(True, -1, 100, -33, False, True, "")
    ItemCollection = Nothing

    ItemServiceCollection = Nothing
    ItemInventoryAssemblyCollection = Nothing
    ItemNonInventoryCollection = Nothing

    CheckTaxCodeBounds(True, -1, 10, -33, False, True, "")
    TaxCodeCollection = Nothing

    CheckTaxRateBounds(True, -1, 20, -33, False, True, "")
    TaxRateCollection = Nothing

  End Sub

  ' The company just opened: its accounts, terms and items are queried afresh, so the names the adds look up stand at the
  ' same place in the account arrays as in AccountsListOf, the terms are in TermNameAR, the item collections are there
  ' and the payment methods are in PaymentMethodNameAR.
  Public Sub LoadAll()

    ClearAll()
    QBAPIAccountQuerySub()
    QBAPITermQuerySub()
    QBAPIItemQuerySub("")
    ' Restarting at 0 makes the first add resize the payment method arrays to a single slot, which
    ' discards any earlier entries.
    PaymentMethodNdx = 0
    For Each tPaymentMethod As PaymentMethod In QBAPIPaymentMethodQuery("")
      AddToPaymentMethodArrayFromObj(tPaymentMethod)
    Next

  End Sub

  ''' <summary>
  ''' Appends one payment method at PaymentMethodNdx, growing the three arrays with ReDim Preserve
  ''' to exactly that index. The upper-cased name goes into both the name and full-name arrays, with
  ''' the ID beside them.
  ''' </summary>
  Public Shared Sub AddToPaymentMethodArrayFromObj(ByVal pPaymentMethod As PaymentMethod)

    ReDim Preserve PaymentMethodNameAR(PaymentMethodNdx), PaymentMethodFNAR(PaymentMethodNdx), PaymentMethodIDAR(PaymentMethodNdx)
    PaymentMethodNameAR(PaymentMethodNdx) = pPaymentMethod.Name.ToUpper
    PaymentMethodFNAR(PaymentMethodNdx) = PaymentMethodNameAR(PaymentMethodNdx)
    PaymentMethodIDAR(PaymentMethodNdx) = pPaymentMethod.Id
    PaymentMethodNdx = PaymentMethodNdx + 1

  End Sub

  ''' <summary>
  ''' Returns the short type name of an object; for example, Intuit.Ipp.Data.Customer becomes
  ''' Customer. Nothing gives an empty string.
  ''' </summary>
  Public Shared Function GetQBTypeStr(pObj As Object) As String

    Dim RetStr As String = ""
    Dim RetAR() As String = Nothing

    If pObj IsNot Nothing Then

      RetStr = pObj.GetType.ToString

      RetAR = Split(RetStr, ".")

      If RetAR.Length > 0 Then

        RetStr = RetAR.Last

      End If

    End If

    Return RetStr

  End Function

End Class
