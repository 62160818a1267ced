''' <summary>Version of this library, written into the debug log header.</summary>
Public Module _000ChangeControl
    Public ReadOnly QBAPIV3AppVer As String = GetType(_000ChangeControl).Assembly.GetName().Version.ToString
End Module
