' Exposes two read-only folder paths, one for parsed catalog XML files and one for predefined
' values, read from application settings.
Option Explicit On

Imports System.Security.Permissions
Public Class Environment

    Public ReadOnly Property CatalogPath() As String
        Get
            CatalogPath = My.Settings.ParsedCatalogXMLFilesPath
        End Get
    End Property

    Public ReadOnly Property PredefinedValuePath() As String
        Get
            PredefinedValuePath = My.Settings.strPredefinedValuePath
        End Get
    End Property


End Class
