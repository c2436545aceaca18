''' <summary>
''' Display filter with All at zero, the default; Added, Removed and Modified are 1 to 3, one higher
''' than in UpdateTypeEnum.
''' </summary>
Public Enum DisplayTypeEnum
    All = 0
    Added = 1
    Removed = 2
    Modified = 3
End Enum
