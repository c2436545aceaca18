''' <summary>
''' Lists process step codes valued 0 to 4; underscores make digit names identifiers.
''' </summary>
Public Enum ProcessStepEnum
    _1
    _2
    F
    P
    T
End Enum
