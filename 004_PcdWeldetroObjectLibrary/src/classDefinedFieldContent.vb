' Holds a value string and its description string, each kept in a protected field behind an
' overridable property so that derived classes can change how it is stored or returned.
Option Strict On
Option Explicit On
Imports System
Public Class classDefinedFieldContent

    Protected strValue As String
    Protected strDescription As String

    Public Overridable Property Description() As String
        Get
            Return strDescription
        End Get
        Set(ByVal value As String)
            strDescription = value
        End Set
    End Property

    Public Overridable Property Value() As String
        Get
            Return strValue
        End Get
        Set(ByVal value As String)
            strValue = value
        End Set
    End Property

End Class
