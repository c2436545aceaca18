''' <summary>
''' Holds one header field as a name, a current Value, an OriginalValue and a Selected flag. The
''' strings start empty and Selected starts True, so a new item counts as selected until cleared.
''' HeaderInfoListView shows both values side by side and keeps Selected in step with the row's
''' check box.
''' </summary>
Public Class HeaderItem
    Dim m_name As String
    Dim m_value As String
    Dim m_originalValue As String
    Dim m_selected As Boolean

    Public Sub New()
        m_name = String.Empty
        m_value = String.Empty
        m_originalValue = String.Empty
        m_selected = True
    End Sub

    Public Property Name As String
        Get
            Return m_name
        End Get
        Set(value As String)
            m_name = value
        End Set
    End Property

    Public Property Value As String
        Get
            Return m_value
        End Get
        Set(value As String)
            m_value = value
        End Set
    End Property

    Public Property OriginalValue As String
        Get
            Return m_originalValue
        End Get
        Set(value As String)
            m_originalValue = value
        End Set
    End Property

    Public Property Selected As Boolean
        Get
            Return m_selected
        End Get
        Set(value As Boolean)
            m_selected = value
        End Set
    End Property
End Class
