''' <summary>
''' Two modes, find at zero and replace at one; zero is the enum default, so an unset mode means
''' find.
''' </summary>
Public Enum FindReplaceModeEnum
    FindMode = 0
    ReplaceMode = 1
End Enum
