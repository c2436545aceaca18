Public Enum FindDateGirdViewTypeEnum
    ''' <summary>
    ''' Zero is the enum default, so an unset grid choice means WELDETROData.
    ''' </summary>
    WELDETROData = 0
    KFieldData = 1
End Enum
