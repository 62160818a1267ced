''' <summary>A customer memo; declared by the sales code (the entity property CustomerMemo is a MemoRef).</summary>
Public Class CustomerMemo
End Class
