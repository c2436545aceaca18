' Holds a number, three strings and a list of integers as a simple record, with a second
' constructor that sets the number directly.
Option Compare Text

Public Class classWeldetroCatalogValue
    Protected intNumber As Integer
    Protected strKxxx2 As String
    Protected strKxxx3 As String
    Protected strKxxx4 As String
    ''' <summary>
    ''' Neither constructor creates this list, so ValueList is Nothing until a list is assigned, and
    ''' callers must assign one before adding items.
    ''' </summary>
    Protected lstValues As List(Of Integer)

    Public Sub New()

    End Sub
    Public Sub New(ByVal Number As Integer)
        Me.intNumber = Number
    End Sub
    Public Overridable Property Number() As Integer
        Get
            Return intNumber
        End Get
        Set(ByVal value As Integer)
            intNumber = value
        End Set
    End Property
    Public Overridable Property Kxxx2() As String
        Get
            Return strKxxx2
        End Get
        Set(ByVal value As String)
            strKxxx2 = value
        End Set
    End Property
    Public Overridable Property Kxxx3() As String
        Get
            Return strKxxx3
        End Get
        Set(ByVal value As String)
            strKxxx3 = value
        End Set
    End Property
    Public Overridable Property Kxxx4() As String
        Get
            Return strKxxx4
        End Get
        Set(ByVal value As String)
            strKxxx4 = value
        End Set
    End Property
    Public Overridable Property ValueList() As List(Of Integer)
        Get
            Return lstValues
        End Get
        Set(ByVal value As List(Of Integer))
            ' The setter keeps the given list itself, so later changes made through the caller's
            ' reference show up here as well.
            lstValues = value
        End Set
    End Property
End Class
