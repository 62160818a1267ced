''' <summary>Collection of company files; declared by the customer query code.</summary>
Public Class QBFileCollectionCLS
End Class
