' Updates an existing item in the company file through the Intuit Ipp data service.
' QBAPIItemModSub checks that both an id and a sync token were supplied, sets the name, type and
' sparse flag, and then hands every other field to the shared QBAPIItemAddModCommonSetupSub. The
' update is sent only if that setup succeeds. The returned item comes back in pOutItemRet, and its
' new sync token is written to pOutInSyncToken for the next change.
Imports System.Security.Cryptography
Imports System.Web
Imports Intuit.Ipp.Data
Imports Intuit.Ipp.Core
Imports Intuit.Ipp.Security
Imports Intuit.Ipp.Exception
Imports Intuit.Ipp.DataService
Imports Intuit.Ipp.LinqExtender
Imports Intuit.Ipp.QueryFilter
Imports DevDefined.OAuth.Consumer
Imports DevDefined.OAuth.Framework
Imports DevDefined.OAuth.Storage.Basic
Imports System.Reflection


Partial Public Class QBAPIV3Cl

    ''' <summary>
    ''' Returns True only when the service returns an updated item. The type defaults to -3, which
    ''' leaves the type unchanged. pOutInSyncToken is ByRef: it brings in the current token and
    ''' carries out the new one.
    ''' </summary>
    Public Function QBAPIItemModSub(ByRef pItem As Intuit.Ipp.Data.Item, ByRef pOutItemRet As Intuit.Ipp.Data.Item,
                                    Optional ByVal pType As Intuit.Ipp.Data.ItemTypeEnum = -3, Optional ByVal pName As String = "",
                                    Optional ByVal pAccntIncome As String = Nothing,
                                    Optional ByVal pAccntIncomeId As String = Nothing,
                                    Optional ByVal pAccntCogsExp As String = Nothing,
                                     Optional ByVal pAccntCogsExpId As String = Nothing,
                        Optional ByVal pDesc As String = Nothing,
                                    Optional ByVal pDescPurchase As String = Nothing,
                                    Optional ByVal pPrice As String = Nothing,
                                    Optional ByVal pCost As String = Nothing,
                                      Optional ByVal pTaxCode As String = Nothing,
                        Optional ByVal pTaxCodeId As String = Nothing,
                    Optional ByVal pTaxCodePurchase As String = Nothing,
                        Optional ByVal pTaxCodePurchaseId As String = Nothing,
                       Optional ByVal pTaxIncludedStr As String = "",
                                    Optional ByVal pTaxable As String = Nothing,
                                    Optional ByVal pVendor As String = Nothing,
                                    Optional ByVal pVendorId As String = Nothing,
                                    Optional ByVal pMPN As String = Nothing,
                                    Optional ByVal pActive As String = Nothing,
                                    Optional ByVal pParent As String = Nothing,
                                    Optional ByVal pParentId As String = Nothing,
                        Optional ByVal pQty As String = Nothing,
                                    Optional ByVal pReOrderPoint As String = Nothing,
                                   Optional ByVal pSparse As Boolean = True,
                                    Optional ByVal pId As String = "",
                                    Optional ByRef pOutInSyncToken As String = "",
                                   Optional ByVal pAccntAsset As String = "",
                                   Optional ByVal pAccntAssetId As String = "",
                                    Optional ByVal pSKU As String = "",
                                    Optional ByRef pOutReason As String = "") As Boolean

        'Item Mod Sub
        QBAPIItemModSub = False
        Dim vBJJ As String = Nothing

        On Error GoTo ErrRtn

        ' Cleared first, so any failure leaves pOutItemRet as Nothing.
        pOutItemRet = Nothing
        Dim AccountRef As Decimal

        pOutReason = ""


        ' Both values are only checked for presence; if both are missing, pOutReason ends up as
        ' "ID is missing Sync Token is missing " and the function falls through to EndRtn,
        ' returning False.
        If pId = "" OrElse pOutInSyncToken = "" Then
            If pId = "" Then
                pOutReason = pOutReason & "ID is missing "

            End If
            If pOutInSyncToken = "" Then
                pOutReason = pOutReason & "Sync Token is missing "


            End If
        Else

            With pItem
                ' The name is applied through QBSetVal here, and the common setup also assigns it
                ' directly to Name and FullyQualifiedName.
                QBSetVal(.Name, pName, False, False, False, True, False, "")
                QBSetVal(.FullyQualifiedName, pName, False, False, False, True, False, "")
            End With

            ' CInt turns the enum into its number, so only non-negative types are applied; the
            ' default of -3 is skipped.
            If CInt(pType) >= 0 Then
                pItem.Type = pType
                pItem.TypeSpecified = True
            End If

            ' With sparse set, the service changes only the fields that are supplied, and other
            ' fields on the stored item stay as they are.
            pItem.sparse = pSparse
            pItem.sparseSpecified = True


            ' The arguments are positional and follow the setup's order, with pTaxIncludedStr
            ' before pTaxCodeId. The empty string and Nothing fill the tracking string and the
            ' start date, so an Inventory update gets today's date as InvStartDate.
            If QBAPIItemAddModCommonSetupSub(pItem, pName, pType, pAccntIncome, pAccntIncomeId, pAccntCogsExp, pAccntCogsExpId, pAccntAsset, pAccntAssetId, pDesc, pDescPurchase, pPrice, pCost,
                    pTaxCode, pTaxIncludedStr, pTaxCodeId, pTaxCodePurchase, pTaxCodePurchaseId, pTaxable, pVendor, pVendorId,
                            pMPN, pActive, pParent, pParentId,
                    pQty, pReOrderPoint, False, True, "", Nothing, pSKU, pOutReason) = False Then

                ' The setup's own reason is kept after a prefix, so the caller can see which step
                ' failed.
                pOutReason = " Item Mod Common failed " & pOutReason
                Return QBAPIItemModSub
            End If

            ' Errors thrown by the service go to ErrRtn, which puts the error number and
            ' description in pOutReason.
            pOutItemRet = TheDataService.Update(Of Intuit.Ipp.Data.Item)(pItem)

            QBAPIItemModSub = (pOutItemRet IsNot Nothing)
            If QBAPIItemModSub Then
                pOutReason = " pItem Mod ok "
                ' The new token is passed back so that the caller's next update starts from the
                ' latest version.
                pOutInSyncToken = pOutItemRet.SyncToken
            Else
                pOutReason = " pItem failed to be moded "

            End If


            ' The success and failed-update paths return here, so only the early validation
            ' failure passes through EndRtn's log line.
            Exit Function

        End If


EndRtn:
        fnDebug("AB API Item Mod Sub Exit " & CStr(QBAPIItemModSub) & " " & pOutReason, 5, False, True, True, False, False)
        Exit Function

ErrRtn:
        ' As in the common setup, MyTesting breaks into the debugger, and L chooses between
        ' retrying (0), returning False (1) and moving on (2); otherwise control goes to EndRtn.
        Ern = Err.Number : Erd = Err.Description
        pOutReason = "AB API Item Mod Sub Err=" & CStr(Ern) & " " & Erd
        If MyTesting = True Then
            L = 0
Begin4:
            Debugger.Break()
            If L = 0 Then Resume
            If L = 1 Then Return False
            If L = 2 Then Resume Next
        End If
        Resume EndRtn
    End Function


    'https://developer.intuit.com/v2/apiexplorer?apiname=V3QBO#?id=Item
    Public Shared Function QBAPIItemModSubOld(ByRef pItem As Intuit.Ipp.Data.Item, ByRef pOutItemRet As Intuit.Ipp.Data.Item,
                                    Optional ByVal pType As Intuit.Ipp.Data.ItemTypeEnum = -3, Optional ByVal pName As String = "",
                                    Optional ByVal pAccntIncome As String = Nothing,
                                    Optional ByVal pAccntIncomeId As String = Nothing,
                                    Optional ByVal pAccntCogsExp As String = Nothing,
                                     Optional ByVal pAccntCogsExpId As String = Nothing,
                        Optional ByVal pDesc As String = Nothing,
                                    Optional ByVal pDescPurchase As String = Nothing,
                                    Optional ByVal pPrice As String = Nothing,
                                    Optional ByVal pCost As String = Nothing,
                                      Optional ByVal pTaxCode As String = Nothing,
                        Optional ByVal pTaxCodeId As String = Nothing,
                    Optional ByVal pTaxCodePurchase As String = Nothing,
                        Optional ByVal pTaxCodePurchaseId As String = Nothing,
                                    Optional ByVal pTaxable As String = Nothing,
                                    Optional ByVal pVendor As String = Nothing,
                                    Optional ByVal pVendorId As String = Nothing,
                                    Optional ByVal pMPN As String = Nothing,
                                    Optional ByVal pActive As String = Nothing,
                                    Optional ByVal pParent As String = Nothing,
                                    Optional ByVal pParentId As String = Nothing,
                        Optional ByVal pQty As String = Nothing,
                                    Optional ByVal pReOrderPoint As String = Nothing,
                                   Optional ByVal pSparse As Boolean = True,
                                    Optional ByVal pId As String = Nothing,
                                    Optional ByVal pSyncToken As String = Nothing,
                                   Optional ByVal pAccntAsset As String = "",
                                   Optional ByVal pAccntAssetId As String = "",
                                    Optional ByRef pOutReason As String = "") As Boolean


        'Item Mod Sub
        QBAPIItemModSubOld = False
        Dim vBJJ As String = Nothing

    End Function

End Class
