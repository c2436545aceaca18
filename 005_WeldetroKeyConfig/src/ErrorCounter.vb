''' <summary>
''' Keeps an error tally as a plain integer that callers raise, lower or zero. HasError is true only
''' while the count is above zero, so decreasing past zero leaves it false.
''' </summary>
Public Class ErrorCounter
    Private _count As Integer = 0

    Public ReadOnly Property Count() As Integer
        Get
            Return Me._count
        End Get
    End Property

    Public ReadOnly Property HasError() As Boolean
        Get
            Return (Me._count > 0)
        End Get
    End Property

    Public Sub Reset()
        Me._count = 0
    End Sub

    Public Sub Increase()
        Me._count = Me._count + 1
    End Sub

    Public Sub Decrease()
        Me._count = Me._count - 1
    End Sub
End Class
