''' <summary>
''' Change flags for one characteristic row, all False until set.
''' </summary>
Public Class CharDataStatus
    ''' <summary>
    ''' Untyped, so each field is an Object holding a Boolean; getters convert with CBool, and
    ''' subclasses may read or write the fields directly.
    ''' </summary>
    Protected isPcdIDChanged = False
    ''' <summary>
    ''' Each flag is independent: setting one never touches the others, and nothing here resets
    ''' them, so a flag stays True until something writes False.
    ''' </summary>
    Protected isNominalValueChanged = False
    Protected isUTolValueChanged = False
    Protected isLTolValueChanged = False
    Protected isFeat1Changed = False
    Protected isFeat2Changed = False
    Protected isFeat3Changed = False


    Public Property PcdIDChanged() As Boolean
        Get
            ' CBool accepts whatever a subclass stored: 0 reads as False, any other number as
            ' True, the string "True" as True, and a string CBool cannot parse raises
            ' InvalidCastException here.
            Return CBool(Me.isPcdIDChanged)
        End Get
        Set(ByVal value As Boolean)
            ' The Boolean is boxed into the Object field, so the CBool read returns it unchanged.
            Me.isPcdIDChanged = value
        End Set
    End Property
    Public Property NominalValueChanged() As Boolean
        Get
            Return CBool(Me.isNominalValueChanged)
        End Get
        Set(ByVal value As Boolean)
            Me.isNominalValueChanged = value
        End Set
    End Property
    ''' <summary>
    ''' Each property maps to one field; the tolerance properties use the shorter field names
    ''' isUTolValueChanged and isLTolValueChanged, which a subclass must use when writing fields
    ''' directly.
    ''' </summary>
    Public Property UpperToleranceValueChanged() As Boolean
        Get
            Return CBool(Me.isUTolValueChanged)
        End Get
        Set(ByVal value As Boolean)
            Me.isUTolValueChanged = value
        End Set
    End Property
    Public Property LowerToleranceValueChanged() As Boolean
        Get
            Return CBool(Me.isLTolValueChanged)
        End Get
        Set(ByVal value As Boolean)
            Me.isLTolValueChanged = value
        End Set
    End Property
    Public Property Feat1Changed() As Boolean
        Get
            Return CBool(Me.isFeat1Changed)
        End Get
        Set(ByVal value As Boolean)
            Me.isFeat1Changed = value
        End Set
    End Property
    Public Property Feat2Changed() As Boolean
        Get
            Return CBool(Me.isFeat2Changed)
        End Get
        Set(ByVal value As Boolean)
            Me.isFeat2Changed = value
        End Set
    End Property
    Public Property Feat3Changed() As Boolean
        Get
            Return CBool(Me.isFeat3Changed)
        End Get
        Set(ByVal value As Boolean)
            Me.isFeat3Changed = value
        End Set
    End Property

End Class
