''' <summary>
''' Groups a type string, an untyped object and an array of Intuit IPP Data Line records in private
''' fields.
''' </summary>
Public Class MsgSet
    Private [Type] As String
    Private AddObj As Object
    Private LineAR() As Intuit.Ipp.Data.Line
End Class
