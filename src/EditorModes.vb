''' <summary>
''' Names two editor modes, Light and Dark, as enumeration values.
''' </summary>
Public Enum EditorModes
    Light
    Dark
End Enum
