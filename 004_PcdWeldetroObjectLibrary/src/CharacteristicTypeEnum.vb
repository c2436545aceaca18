''' <summary>
''' Lists characteristic type codes as implicit values counted from zero in declaration order, so
''' inserting a member shifts every later value while appending keeps them; the underscore in _AS
''' lets it avoid the keyword As.
''' </summary>
Public Enum CharacteristicTypeEnum
    AD
    AN
    _AS
    BD
    CA
    CD
    CL
    CO
    CY
    DP
    DV
    FI
    FL
    GD
    ID
    LD
    LI
    LT
    LX
    LY
    LZ
    MH
    ND
    OD
    PA
    PD
    PE
    PL
    PS
    PV
    PX
    PY
    PZ
    RA
    RD
    RL
    RO
    SD
    SQ
    ST
    SY
    TH
    TI
    TL
    TP
    TQ
    TR
    WD
    WI
    ZF
    _M
    'configurator (005): types with no two-letter counterpart above
    DI
    Length
    Cmm
    Conicity
    Profile
End Enum
