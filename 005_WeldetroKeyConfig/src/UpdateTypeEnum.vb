''' <summary>
''' Change kinds numbered from zero, so casting one to DisplayTypeEnum by number gives the wrong
''' member; Added maps to All.
''' </summary>
Public Enum UpdateTypeEnum
    Added = 0
    Removed = 1
    Modified = 2
End Enum
