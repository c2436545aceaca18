' Holds a catalog file's name and directory as two separate strings and exposes them either
' individually or joined as a full path. Setting the full path splits it through FileInfo, and
' reading it joins the two parts with a backslash.
Option Compare Text
Option Explicit On
Option Strict On
Option Infer Off

Imports System.IO


<Serializable()> Public Class classCatalogFile

#Region "Private Data Members"
    Protected strName As String
    Protected strPath As String
#End Region

#Region "Constructors"
    Public Sub New()
        ' EMPTY PUBLIC SUB NEW IS REQUIRED SO CHILD CLASS MAY BE DECLARED
        ' AS A MEMBER OF PARENT CLASS FOR SERIALIZATION
    End Sub

    Public Sub New(ByVal strCatalogFullFileName As String)
        CatalogFullFileName = strCatalogFullFileName
    End Sub

    Public Sub New(ByVal CatalogFileName As String, ByVal CatalogFilePath As String)
        strName = CatalogFileName
        strPath = CatalogFilePath
    End Sub
#End Region

    ''' <summary>
    ''' For example, path "C:\Cat" and name "a.cat" give "C:\Cat\a.cat". An unset path gives
    ''' "\a.cat", because VB string concatenation treats Nothing as empty.
    ''' </summary>
    Public Overridable Property CatalogFullFileName() As String
        Get
            Return strPath + "\" + strName
        End Get

        Set(ByVal value As String)
            ' FileInfo resolves a relative value against the current directory, so strPath always
            ' ends up absolute.
            Dim fiCatalogFullPath As New System.IO.FileInfo(value)
            strPath = fiCatalogFullPath.DirectoryName
            strName = fiCatalogFullPath.Name
        End Set
    End Property

    Public Overridable Property CatalogFileName() As String
        Get
            Return strName
        End Get
        Set(ByVal value As String)
            strName = value
        End Set
    End Property

    Public Overridable Property CatalogFilePath() As String
        Get
            Return strPath
        End Get
        Set(ByVal Value As String)
            strPath = Value
        End Set
    End Property

End Class
