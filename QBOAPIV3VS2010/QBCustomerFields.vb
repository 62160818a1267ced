''' <summary>
''' Groups helper routines for data-extension edits and custom-field lookups; their bodies hold no
''' working steps, so GetCustomFields returns Nothing and both Boolean functions return False.
''' </summary>
Friend Module QBCustomerFields
    Sub DataExtModSub(ByRef pField As Object, ByRef pData As Object, ByRef pTxnID As Object, Optional ByRef pLineTxnID As Object = "", Optional ByRef pTxnType As Object = Nothing, Optional ByRef pOwner As Object = 0)

    End Sub
    Function GetCustomFields(Optional ByRef pName As Object = "", Optional ByRef pType As Object = "") As Object

    End Function
    Function GetCustomFieldsForObject(ByRef pObj As Object, ByRef pOut As String, Optional ByRef pFldName As String = "") As Boolean
        Dim ers As String = ""
        Dim fnd As Boolean = False
        On Error GoTo Er
        Exit Function
Er:
        ' Error text combines number, description and WhereAt, but stays in local ers, so callers
        ' see only False.
        ers = "Err GetCustomFieldsForObject" & " " & Err.Number & " " & Err.Description & vbCrLf & WhereAt
        fnd = False
        Return fnd
    End Function
    Function DEAddSub(ByRef pObj As Object, ByRef pCFAR() As String, Optional ByRef pOutReason As String = "") As Boolean
    End Function
End Module
