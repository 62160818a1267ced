''' <summary>Levels passed to fnDebug.</summary>
Public Enum E_DebugLevel As Short
    Debug_3_IMPORTANT = 3
End Enum
