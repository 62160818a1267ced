''' <summary>Product constants shared by the library's transaction code.</summary>
Public Module ProductCommonHdr
    Public Const pgmFAddToEachPrice10 As Integer = 0
    Public Const pgmFCCRAVSStreet As Integer = 1
End Module
