' Holds a list of classStudy objects with name lookup, name-based sorting by a chosen key, and
' saving to or loading from an XML file. Option Compare Text makes every = and Like on strings in
' this file case-insensitive. The sort key is kept in mySortFor, which the comparer reads during
' Sort, so sorting has to go through SortFor. Loading never throws and falls back to an empty
' collection.
Option Compare Text
Imports System.Xml

<Serializable()> _
Public Class CollectionStudies
       Inherits List(Of classStudy)

    ''' <summary>
    ''' Its signature matches MatchcodeChecken, so that method can be passed with AddressOf where
    ''' this delegate type is expected.
    ''' </summary>
    Public Delegate Function MatchcodeCheckenDelegate(ByVal Matchcode As String) As Boolean

    Enum EnumStudiesSortFor
        StudyName
        StudyType
        DateTime
    End Enum

#Region " Objektinstanzierung & Initialisierung  "
    Sub New()
        MyBase.New()
    End Sub
    Sub New(ByVal collection As ICollection(Of classStudy))
        MyBase.New(collection)
    End Sub
#End Region

#Region " Definition von Speicher & Mehoden  "
    ''' <summary>
    ''' Written by SortFor and read by StudyComparisor while List.Sort runs.
    ''' </summary>
    Private mySortFor As EnumStudiesSortFor
    Private myActualStudy As classStudy
#End Region

#Region " Verwaltungsmethoden  "
    ''' <summary>
    ''' Returns the zero-based index of the first study whose name matches the Like pattern, or -1;
    ''' under text comparison "weld*" matches "WELD_01".
    ''' </summary>
    Public Function Search(ByVal studyName As String) As Integer
        Dim i As Integer = 0
        For Each Item As classStudy In Me
            If Item.StudyName Like studyName Then
                Return i
            End If
            i = i + 1
        Next
        Return -1
    End Function
    ''' <summary>
    ''' Gives the same result as Search for the same pattern.
    ''' </summary>
    Public Function SearchItemIndex(ByVal studyName As String) As Integer
        Dim i As Integer = 0
        For Each Item As classStudy In Me
            If Item.StudyName Like studyName Then
                Return i
            End If
            i = i + 1
        Next
        Return -1
    End Function
    ''' <summary>
    ''' Wraps SearchItemIndex, giving the first Like match itself or Nothing when the index is -1.
    ''' </summary>
    Public Function SearchItem(ByVal studyName As String) As classStudy
        Dim Index As Integer = SearchItemIndex(studyName)
        If Index >= 0 Then
            Return Me.Item(Index)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Exact, case-insensitive name test that takes no wildcards, unlike Search.
    ''' </summary>
    Public Function Contains(ByVal StudyName As String) As Boolean
        For Each Study As classStudy In Me
            If Study.StudyName.ToUpper = StudyName.ToUpper Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Sortierung nach einer Property
    ''' </summary>
    Public Sub SortFor(ByVal SortFor As EnumStudiesSortFor)
        mySortFor = SortFor
        MyBase.Sort(AddressOf StudyComparisor)
    End Sub
    ''' <summary>
    ''' Vergleichsmethode 
    ''' </summary>
    Private Function StudyComparisor(ByVal x As classStudy,
ByVal y As classStudy) As Integer
        Try
            ' Any exception inside a comparison, such as a study whose name is Nothing, makes that
            ' pair compare as -1.
            Select Case mySortFor
                Case EnumStudiesSortFor.StudyName
                    Return x.StudyName.CompareTo(y.StudyName)
                Case EnumStudiesSortFor.DateTime
                    Return x.Date_Time.CompareTo(y.Date_Time)
                Case EnumStudiesSortFor.StudyType
                    Return x.StudyType.CompareTo(y.StudyType)
            End Select

        Catch ex As Exception
            Return -1
        End Try
    End Function
#End Region

#Region " Generische Methoden "
    ''' <summary>
    ''' An exact name test with no wildcards; Option Compare Text still makes it ignore case, so
    ''' "Study1" finds "STUDY1".
    ''' </summary>
    Public Function MatchcodeChecken(ByVal StudyName As String) As Boolean
        For Each thisStudy As classStudy In Me
            If thisStudy.StudyName = StudyName Then
                Return True
            End If
        Next
        Return False
    End Function
#End Region

#Region " XML De-/Serialisierung des Studienpools "
    ''' <summary>
    ''' Serializes the whole list with XmlSerializer and overwrites any existing file at that path.
    ''' </summary>
    Public Sub XMLSerializeStudies(ByVal FileName As String)
        Dim xs As New Xml.Serialization.XmlSerializer(GetType(CollectionStudies))
        Using Writer As New System.IO.StreamWriter(FileName)
            xs.Serialize(Writer, Me)
            Writer.Flush()
            Writer.Close()
        End Using
    End Sub
    ''' <summary>
    ''' XmlDeserialize
    ''' </summary>
    Public Shared Function XmlDeserializeStudies(ByVal FileName As String) As CollectionStudies
        ' Any failure, such as a missing file or malformed XML, yields a new empty collection, so
        ' callers cannot tell a failed load from an empty pool.
        Try
            Dim Out As Object
            Dim xs As New Xml.Serialization.XmlSerializer(GetType(CollectionStudies))
            Dim Reader As New Global.System.IO.StreamReader(FileName)
            Try
                Out = xs.Deserialize(Reader)
            Finally
                Reader.Dispose()
            End Try
            xs = Nothing
            Reader.Close()
            Reader = Nothing
            Return CType(Out, CollectionStudies)
        Catch ex As Exception
            Dim aCollectionStudies As New CollectionStudies
            Return aCollectionStudies
        End Try
    End Function
#End Region
End Class
