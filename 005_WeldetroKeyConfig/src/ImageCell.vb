''' <summary>
''' DataGridView image cell that also stores an integer SortType, which callers set and read; the
''' cell itself never uses it.
''' </summary>
Public Class ImageCell
    Inherits DataGridViewImageCell

    Private sortID As Integer

    Public Sub New()
    End Sub

    Public Property SortType() As Integer
        Get
            Return sortID
        End Get
        Set(ByVal value As Integer)
            sortID = value
        End Set
    End Property

End Class
