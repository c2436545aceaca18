' Describes a key configuration file by name, path and full name, each held in a protected field
' behind an overridable property. The Serializable attribute lets instances go through .NET
' serialization. The full name is stored on its own and is never built from the name and path.
Option Strict On
Option Explicit On
Imports System
<Serializable()> _
Public Class classKeyConfigFile

    Protected strName As String
    Protected strPath As String

    Protected strFullName As String

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Leaves the full name Nothing, so callers who need KeyConfigFileFullName must set it
    ''' themselves.
    ''' </summary>
    Public Sub New(ByVal KeyConfigFileName As String, ByVal KeyConfigFilePath As String)
        strName = KeyConfigFileName
        strPath = KeyConfigFilePath
    End Sub

    Public Overridable Property KeyConfigFileName() As String
        Get
            Return strName
        End Get
        Set(ByVal value As String)
            strName = value
        End Set
    End Property

    Public Overridable Property KeyConfigFileFullName() As String
        Get
            Return strFullName
        End Get
        Set(ByVal value As String)
            strFullName = value
        End Set
    End Property

    Public Overridable Property KeyConfigFilePath() As String
        Get
            Return strPath
        End Get
        Set(ByVal value As String)
            strPath = value
        End Set
    End Property

End Class
