' Holds a number and two strings as a simple record with overridable get and set properties and no
' checks; Number is 0 and both strings are Nothing until they are assigned.
Option Compare Text

Public Class classWeldetroCatalogProcessParameterValue
    Protected intNumber As Integer
    Protected strKxxx5 As String
    Protected strKxxx6 As String
    Public Overridable Property Number() As Integer
        Get
            Return intNumber
        End Get
        Set(ByVal value As Integer)
            intNumber = value
        End Set
    End Property

    Public Overridable Property Kxxx5() As String
        Get
            Return strKxxx5
        End Get
        Set(ByVal value As String)
            strKxxx5 = value
        End Set
    End Property

    Public Overridable Property Kxxx6() As String
        Get
            Return strKxxx6
        End Get
        Set(ByVal value As String)
            strKxxx6 = value
        End Set
    End Property
End Class
