' Holds a list of defined field contents, each with a Value and a Description. The list can be
' filtered by a Value pattern, sorted by either property, tested for an exact Value, and saved to
' or loaded from an XML file. Option Compare Text makes the Like and = tests case-insensitive.
Option Compare Text
Option Explicit On
Option Strict On
Option Infer Off

''' <summary>
''' This class is used to  get fast access to collection of DefinedFieldContent object.
''' </summary>
<Serializable()>
Public Class CollectionDefinedFieldContents

    Inherits List(Of classDefinedFieldContent)

    Public Enum EnumDefinedFieldContentsSortFor
        VALUE
        DESCRIPTION
    End Enum

    ''' <summary>
    ''' Read by DefinedFieldContentComparisor, so SortFor stores it before calling Sort.
    ''' </summary>
    Private mySortFor As EnumDefinedFieldContentsSortFor

    Private myActualDefinedFieldContent As classDefinedFieldContent

    ''' <summary>
    ''' Has the same signature as MatchcodeChecken.
    ''' </summary>
    Public Delegate Function MatchcodeCheckenDelegate(ByVal Matchcode As String) As Boolean

#Region "New"
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(
                    ByVal collection As ICollection(Of classDefinedFieldContent))
        MyBase.New(collection)
    End Sub
#End Region

    ''' <summary>
    ''' Returns a new collection of every item whose Value fits the Like pattern Text; it holds the
    ''' same objects, and it is empty when nothing fits.
    ''' </summary>
    Public Function Search(
                ByVal Text As String) As CollectionDefinedFieldContents
        Dim myFieldContent As classDefinedFieldContent

        Search = New CollectionDefinedFieldContents

        For Each myFieldContent In Me
            If myFieldContent.Value Like Text Then
                Search.Add(myFieldContent)
            End If
        Next

    End Function

    Public Sub SortFor(
        ByVal SortFor As EnumDefinedFieldContentsSortFor)

        mySortFor = SortFor
        Me.Sort(AddressOf DefinedFieldContentComparisor)

    End Sub

    ''' <summary>
    ''' String.Compare is culture-sensitive and ignores Option Compare Text. A Nothing Value sorts
    ''' first. Any exception gives -1.
    ''' </summary>
    Private Function DefinedFieldContentComparisor(
        ByVal x As classDefinedFieldContent,
        ByVal y As classDefinedFieldContent) As Integer

        Try
            Select Case mySortFor
                Case EnumDefinedFieldContentsSortFor.VALUE
                    Return String.Compare(x.Value, y.Value)
                Case EnumDefinedFieldContentsSortFor.DESCRIPTION
                    Return String.Compare(x.Description, y.Description)
            End Select
        Catch ex As Exception
            Return -1
        End Try

    End Function

    Public Function MatchcodeChecken(
                ByVal Matchcode As String) As Boolean
        Dim myFieldContent As classDefinedFieldContent

        For Each myFieldContent In Me
            ' A Value of Nothing compares as an empty string with =, so an empty Matchcode also
            ' matches it.
            If myFieldContent.Value = Matchcode Then Return True
        Next

        Return False

    End Function

    ''' <summary>
    ''' Writes the whole list with XmlSerializer and closes the file in Finally. Any failure is
    ''' shown in a message box and is not passed on to the caller.
    ''' </summary>
    Public Sub XMLSerializeDefinedFieldContents(ByVal FileName As String)

        Try
            Dim objectStreamWriter As IO.StreamWriter
            Dim x2 As New Xml.Serialization.XmlSerializer(GetType(CollectionDefinedFieldContents))
            objectStreamWriter = New IO.StreamWriter(FileName)
            Try
                x2.Serialize(objectStreamWriter, Me)

                objectStreamWriter.Flush()
            Finally
                objectStreamWriter.Close()
            End Try
            objectStreamWriter = Nothing

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "")
        End Try

    End Sub

    ''' <summary>
    ''' Any failure, such as a missing file or unreadable XML, returns a new empty collection, so
    ''' the caller gets an empty list rather than an exception.
    ''' </summary>
    Public Shared Function XmlDeserializeDefinedFieldContents(ByVal FileName As String) As CollectionDefinedFieldContents

        Try
            Dim temp As Object
            Dim x2 As New Xml.Serialization.XmlSerializer(GetType(CollectionDefinedFieldContents))
            Dim objectStreamReader As New IO.StreamReader(FileName)
            Try
                temp = x2.Deserialize(objectStreamReader)
            Finally
                objectStreamReader.Dispose()
            End Try
            objectStreamReader.Close()
            objectStreamReader = Nothing
            x2 = Nothing
            Return CType(temp, CollectionDefinedFieldContents)
        Catch ex As Exception
            Dim myTemp As New CollectionDefinedFieldContents
            Return myTemp
        End Try

    End Function

End Class
