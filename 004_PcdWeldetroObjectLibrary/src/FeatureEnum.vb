''' <summary>
''' Lists feature codes with implicit values 0 to 7 in declaration order.
''' </summary>
Public Enum FeatureEnum
    C
    D
    G
    H
    S
    P
    Q
    V
End Enum
