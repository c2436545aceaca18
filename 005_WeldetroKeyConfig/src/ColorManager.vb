''' <summary>
''' Holds the background colours that grid cells are painted with for each display state: default,
''' read-only, trace value, header, found match, duplicated item and empty item. Each colour starts
''' as a named system colour and is exposed as a read/write property with no other logic. Callers
''' read a colour when they style a cell; for example, frmMain hands FoundCellBackColor to the
''' find/replace form. Changing a default here therefore changes every place that reads it.
''' DuplicatedItemBackColor and EmptyItemBackColor have no As clause, so they are typed Object.
''' Their setters convert the value to Color at run time.
''' </summary>
Public Class ColorManager
    Private m_DefaultCellStyleBackColor As Color = Color.AntiqueWhite
    Private m_ReadOnlyCellBackColor As Color = Color.LightGray
    Private m_TraceValueCellBackColor As Color = Color.Aquamarine
    Private m_PCDHeaderCellBackColor As Color = Color.LightYellow
    Private m_FoundCellBackColor As Color = Color.LightGreen
    Private m_DuplicatedItemBackColor As Color = Color.Red
    Private m_EmptyItemBackColor As Color = Color.OrangeRed

    Public Property DuplicatedItemBackColor
        Get
            Return Me.m_DuplicatedItemBackColor
        End Get
        Set(ByVal value)
            Me.m_DuplicatedItemBackColor = value
        End Set
    End Property
    Public Property EmptyItemBackColor
        Get
            Return Me.m_EmptyItemBackColor
        End Get
        Set(ByVal value)
            Me.m_EmptyItemBackColor = value
        End Set
    End Property

    Public Property DefaultCellStyleBackColor() As Color
        Get
            Return Me.m_DefaultCellStyleBackColor
        End Get
        Set(ByVal value As Color)
            Me.m_DefaultCellStyleBackColor = value
        End Set
    End Property

    Public Property ReadOnlyCellBackColor() As Color
        Get
            Return Me.m_ReadOnlyCellBackColor
        End Get
        Set(ByVal value As Color)
            Me.m_ReadOnlyCellBackColor = value
        End Set
    End Property

    Public Property TraceValueCellBackColor() As Color
        Get
            Return Me.m_TraceValueCellBackColor
        End Get
        Set(ByVal value As Color)
            Me.m_TraceValueCellBackColor = value
        End Set
    End Property

    Public Property PCDHeaderCellBackColor() As Color
        Get
            Return Me.m_PCDHeaderCellBackColor
        End Get
        Set(ByVal value As Color)
            Me.m_PCDHeaderCellBackColor = value
        End Set
    End Property

    Public Property FoundCellBackColor() As Color
        Get
            Return Me.m_FoundCellBackColor
        End Get
        Set(ByVal value As Color)
            Me.m_FoundCellBackColor = value
        End Set
    End Property

End Class
