' Holds a list of catalog process parameter values, each identified by an integer Number. The list
' supports lookup, removal and existence checks by Number, and sorting by Number, Kxxx5 or Kxxx6
' through a stored sort key that the comparison delegate reads.
Option Compare Text
Option Explicit On
Option Strict On
Option Infer Off

imports pcdqdas_objectlibrary

<Serializable()>
Public Class CollectionWeldetroCatalogProcessParameterValues

    Inherits List(Of classWeldetroCatalogProcessParameterValue)

    Public Enum EnumWeldetroCatalogProcessParameterValuesSortFor
        NUMBER
        Kxxx5
        Kxxx6
    End Enum

    Private mySortFor As EnumWeldetroCatalogProcessParameterValuesSortFor

    Private myActualWeldetroCatalogProcessParameterValue As classWeldetroCatalogProcessParameterValue

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(
    ByVal collection As ICollection(Of classWeldetroCatalogProcessParameterValue))
        MyBase.New(collection)
    End Sub


    ''' <summary>
    ''' Returns the first item with this Number, or a new empty item if none exists, never Nothing.
    ''' </summary>
    Public Function Search(
                ByVal Number As Integer) As classWeldetroCatalogProcessParameterValue
        Dim myKeyHeader As classWeldetroCatalogProcessParameterValue

        Search = New classWeldetroCatalogProcessParameterValue


        For Each myKeyHeader In Me
            If myKeyHeader.Number = Number Then
                Search = myKeyHeader
                Exit For
            End If
        Next

    End Function

    Public Function Delete(
    ByVal Number As Integer) As Boolean
        For Each myKeyHeader As classWeldetroCatalogProcessParameterValue In Me
            If myKeyHeader.Number = Number Then
                ' Removing inside For Each is safe here only because Return leaves the loop before
                ' the enumerator moves on.
                Me.Remove(myKeyHeader)
                Return True
            Else
                Delete = False
            End If
        Next
    End Function

    Public Sub SortFor(
    ByVal SortFor As EnumWeldetroCatalogProcessParameterValuesSortFor)

        ' Set before Sort because the comparison delegate reads it.
        mySortFor = SortFor
        Me.Sort(AddressOf WeldetroCatalogProcessParameterValueComparisor)

    End Sub

    Private Function WeldetroCatalogProcessParameterValueComparisor(
    ByVal x As classWeldetroCatalogProcessParameterValue,
    ByVal y As classWeldetroCatalogProcessParameterValue) As Integer

        Try
            Select Case mySortFor
                Case EnumWeldetroCatalogProcessParameterValuesSortFor.NUMBER
                    ' Each key uses its own CompareTo; an exception, for example from a Nothing
                    ' value, makes the comparison return -1.
                    Return x.Number.CompareTo(y.Number)
                Case EnumWeldetroCatalogProcessParameterValuesSortFor.Kxxx5
                    Return x.Kxxx5.CompareTo(y.Kxxx5)
                Case EnumWeldetroCatalogProcessParameterValuesSortFor.Kxxx6
                    Return x.Kxxx6.CompareTo(y.Kxxx6)
            End Select
        Catch ex As Exception
            Return -1
        End Try

    End Function

    Public Function MatchcodeChecken(
    ByVal Matchcode As Integer) As Boolean
        For Each WeldetroCatalogValue As classWeldetroCatalogProcessParameterValue In Me
            ' An integer test, so no text comparison rules apply.
            If WeldetroCatalogValue.Number = Matchcode Then
                Return True
            End If
        Next
        Return False
    End Function
End Class
