Imports Microsoft.VisualBasic

Public Class classWeldetroSubCatalog

#Region "Declarations Properties"
    'changeable
    Protected strCatalogName As String
    Protected intSubCatalogNumber As Integer
    ''' <summary>
    ''' Stores the ItemNumbers that belong to this SubCatalog
    ''' </summary>
    Protected intSubCatalogItems As List(Of Integer)
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Leaves CatalogName Nothing and SubCatalogNumber 0.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' SubCatalogNumber stays 0 with this constructor.
    ''' </summary>
    Public Sub New(ByVal CatalogName As String)
        Me.strCatalogName = CatalogName
    End Sub

    Public Sub New(ByVal CatalogName As String, ByVal SubCatalogNumber As Integer)
        Me.strCatalogName = CatalogName
        Me.intSubCatalogNumber = SubCatalogNumber
    End Sub

#End Region

#Region "Public propertys"

    ''' <summary>
    ''' The name of the catalog that contains this subcatalog.
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks>This is necessary for setting the serial SubCatalogNumber.</remarks>
    Public Overridable Property CatalogName() As [String]
        Get
            'seriell
            Return strCatalogName
        End Get
        Set(ByVal Value As [String])
            'seriell
            strCatalogName = Value
        End Set
    End Property

    Public Overridable Property SubCatalogNumber() As [Int32]
        Get
            'seriell
            Return intSubCatalogNumber
        End Get
        Set(ByVal Value As [Int32])
            'seriell
            intSubCatalogNumber = Value
        End Set
    End Property

    ''' <summary>
    ''' SubCatalogItems is Nothing until assigned, since no constructor creates the list, so callers
    ''' must set it before adding items.
    ''' </summary>
    Public Overridable Property SubCatalogItems() As List(Of Integer)
        Get
            'seriell
            Return intSubCatalogItems
        End Get
        Set(ByVal Value As List(Of Integer))
            'seriell
            intSubCatalogItems = Value
        End Set
    End Property

#End Region

End Class
