''' <summary>
''' Holds a list of classWeldetroCatalogValue entries that can be found, removed and tested for by
''' Number, and sorted by a chosen property. SortFor stores the key in mySortFor before calling
''' Sort, because the comparer reads that field for each pair. Lookups scan the list in order and
''' act on the first entry whose Number matches.
''' </summary>
<Serializable()>
Public Class CollectionWeldetroCatalogValues
    Inherits List(Of classWeldetroCatalogValue)
    Enum EnumWeldetroCatalogValuesSortFor
        NUMBER
        Kxxx2
        Kxxx3
        Kxxx4
        Kxxx5
        Kxxx6
    End Enum
#Region " Objektinstanzierung & Initialisierung  "

    Sub New()
        MyBase.New()
    End Sub
    Sub New(ByVal collection As ICollection(Of classWeldetroCatalogValue))
        MyBase.New(collection)
    End Sub
#End Region
#Region " Definition von Speicher & Mehoden  "
    ''' <summary>
    ''' Shared between SortFor, which sets it, and WeldetroCatalogValueComparisor, which reads it
    ''' during Sort.
    ''' </summary>
    Private mySortFor As EnumWeldetroCatalogValuesSortFor
    Private myActualWeldetroCatalogValue As classWeldetroCatalogValue
#End Region
#Region " Verwaltungsmethoden  "
    ''' <summary>
    ''' The test parses as (Number = Number) = True, a plain equality check. With no match, for
    ''' example Number 7 in an empty list, a freshly constructed value comes back instead of
    ''' Nothing.
    ''' </summary>
    Public Function Search(ByVal Number As Integer) As classWeldetroCatalogValue
        Dim aWeldetroCatalog As New classWeldetroCatalogValue
        For Each WeldetroCatalog As classWeldetroCatalogValue In Me
            If WeldetroCatalog.Number = Number = True Then
                aWeldetroCatalog = WeldetroCatalog
                Exit For
            End If
        Next
        Return aWeldetroCatalog
    End Function
    ''' <summary>
    ''' Removes only the first match and returns at once, so the For Each stops before it advances
    ''' over the changed list. An empty list or no match gives False.
    ''' </summary>
    Public Function Delete(ByVal Number As Integer) As Boolean
        For Each WeldetroCatalog As classWeldetroCatalogValue In Me
            If WeldetroCatalog.Number = Number = True Then
                Me.Remove(WeldetroCatalog)

                Return True
            Else
                Delete = False
            End If
        Next
    End Function
#End Region
#Region " Sortierung der Property in der Mes    "
    Public Sub SortFor(ByVal SortFor As EnumWeldetroCatalogValuesSortFor)
        mySortFor = SortFor
        MyBase.Sort(AddressOf WeldetroCatalogValueComparisor)
    End Sub
    Private Function WeldetroCatalogValueComparisor(ByVal x As classWeldetroCatalogValue,
ByVal y As classWeldetroCatalogValue) As Integer

        Try
            ' An exception during a comparison makes that pair compare as -1.
            Select Case mySortFor
                Case EnumWeldetroCatalogValuesSortFor.NUMBER
                    Return x.Number.CompareTo(y.Number)
                Case EnumWeldetroCatalogValuesSortFor.Kxxx2
                    Return x.Kxxx2.CompareTo(y.Kxxx2)
                Case EnumWeldetroCatalogValuesSortFor.Kxxx3
                    Return x.Kxxx3.CompareTo(y.Kxxx3)
                Case EnumWeldetroCatalogValuesSortFor.Kxxx4
                    Return x.Kxxx4.CompareTo(y.Kxxx4)
            End Select

        Catch ex As Exception
            Return -1
        End Try
    End Function
#End Region
#Region " Generische Methoden "
    ''' <summary>
    ''' True when any entry carries the given Number.
    ''' </summary>
    Public Function MatchcodeChecken(ByVal Matchcode As Integer) As Boolean
        For Each thisWeldetroCatalogValue As classWeldetroCatalogValue In Me
            If thisWeldetroCatalogValue.Number = Matchcode Then
                Return True
            End If
        Next
        Return False
    End Function
#End Region
End Class
