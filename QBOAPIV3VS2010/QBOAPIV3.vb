''' <summary>
''' Public class QBOAPIV3 with an empty body, declaring no members.
''' </summary>
Public Class QBOAPIV3


End Class
