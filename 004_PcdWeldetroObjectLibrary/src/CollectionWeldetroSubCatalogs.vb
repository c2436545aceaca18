''' <summary>
''' Holds a list of classWeldetroSubCatalog entries keyed by SubCatalogNumber, with lookup, removal,
''' an existence test and sorting by that number. SortFor stores the key in mySortFor before Sort,
''' and the comparer reads it for each pair. Lookups scan in order and act on the first match.
''' </summary>
<Serializable()>
Public Class CollectionWeldetroSubCatalogs
    Inherits List(Of classWeldetroSubCatalog)
    Enum EnumWeldetroSubCatalogSortFor
        SubCatalogNumber
    End Enum
#Region " Objektinstanzierung & Initialisierung  "

    Sub New()
        MyBase.New()
    End Sub
    Sub New(ByVal collection As ICollection(Of classWeldetroSubCatalog))
        MyBase.New(collection)
    End Sub
#End Region
#Region " Definition von Speicher & Mehoden  "
    Private mySortFor As EnumWeldetroSubCatalogSortFor
    Private myActualWeldetroCatalogValue As classWeldetroSubCatalog
#End Region
#Region " Verwaltungsmethoden  "
    ''' <summary>
    ''' (A = B) = True reduces to A = B. When nothing matches, a new empty classWeldetroSubCatalog
    ''' comes back rather than Nothing.
    ''' </summary>
    Public Function Search(ByVal Number As Integer) As classWeldetroSubCatalog
        Dim aWeldetroCatalog As New classWeldetroSubCatalog
        For Each WeldetroCatalog As classWeldetroSubCatalog In Me
            If WeldetroCatalog.SubCatalogNumber = Number = True Then
                aWeldetroCatalog = WeldetroCatalog
                Exit For
            End If
        Next
        Return aWeldetroCatalog
    End Function
    ''' <summary>
    ''' Removes the first match and returns immediately, leaving the loop before the enumerator
    ''' moves on. An empty list or no match gives False.
    ''' </summary>
    Public Function Delete(ByVal Number As Integer) As Boolean
        For Each WeldetroCatalog As classWeldetroSubCatalog In Me
            If WeldetroCatalog.SubCatalogNumber = Number = True Then
                Me.Remove(WeldetroCatalog)

                Return True
            Else
                Delete = False
            End If
        Next
    End Function
#End Region
#Region " Sortierung der Property in der Mes    "
    Public Sub SortFor(ByVal SortFor As EnumWeldetroSubCatalogSortFor)
        mySortFor = SortFor
        MyBase.Sort(AddressOf WeldetroCatalogComparisor)
    End Sub
    Private Function WeldetroCatalogComparisor(ByVal x As classWeldetroSubCatalog,
ByVal y As classWeldetroSubCatalog) As Integer

        Try
            ' Only SubCatalogNumber is a key, and an exception during a comparison makes the pair
            ' compare as -1.
            Select Case mySortFor
                Case EnumWeldetroSubCatalogSortFor.SubCatalogNumber
                    Return x.SubCatalogNumber.CompareTo(y.SubCatalogNumber)
            End Select

        Catch ex As Exception
            Return -1
        End Try
    End Function
#End Region
#Region " Generische Methoden "
    ''' <summary>
    ''' True when any sub-catalog has the given number.
    ''' </summary>
    Public Function MatchcodeChecken(ByVal Matchcode As Integer) As Boolean
        For Each thisWeldetroSubCatalog As classWeldetroSubCatalog In Me
            If thisWeldetroSubCatalog.SubCatalogNumber = Matchcode Then
                Return True
            End If
        Next
        Return False
    End Function
#End Region
End Class
