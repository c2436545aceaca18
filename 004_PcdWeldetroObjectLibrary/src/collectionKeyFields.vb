' Holds a list of key fields that can be searched by a Key pattern, sorted by Key or FieldType,
' saved to or loaded from XML, and cloned item by item. Option Compare Text makes the Like and =
' tests case-insensitive.
Option Compare Text
Option Explicit On
Option Strict On
Option Infer Off

''' <summary>
''' This class is used to  get fast access to collection of KeyField object.
''' </summary>
<Serializable()>
Public Class CollectionKeyFields

    Inherits List(Of classKeyField)
    Implements ICloneable


    Public Enum EnumKeyFieldsSortFor
        KEY
        FIELDTYPE
    End Enum

    ''' <summary>
    ''' Read by KeyFieldComparisor, so SortFor stores it before sorting.
    ''' </summary>
    Private mySortFor As EnumKeyFieldsSortFor

    Private myActualKeyField As classKeyField

#Region "New"
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(
        ByVal collection As ICollection(Of classKeyField))
        MyBase.New(collection)
    End Sub
#End Region

    ''' <summary>
    ''' Has the same signature as MatchcodeChecken.
    ''' </summary>
    Public Delegate Function MatchcodeCheckenDelegate(ByVal Matchcode As String) As Boolean


    ''' <summary>
    ''' Returns the first item whose Key fits the Like pattern, or a new empty classKeyField when
    ''' none does.
    ''' </summary>
    Public Function Search(
        ByVal Key As String) As classKeyField

        Dim myKeyField As classKeyField

        Search = New classKeyField

        For Each myKeyField In Me
            If myKeyField.Key Like Key Then
                Search = myKeyField
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' Applies the same Like test as Search, but returns only whether a match exists.
    ''' </summary>
    Public Function ContainKey(
        ByVal Key As String) As Boolean

        Dim myKeyField As classKeyField
        ContainKey = False
        For Each myKeyField In Me
            If myKeyField.Key Like Key Then
                ContainKey = True
                Exit For
            End If
        Next

    End Function


    ''' <param name="SortFor">Sorted property of object classKeyFiels</param>
    Public Sub SortFor(
        ByVal SortFor As EnumKeyFieldsSortFor)

        mySortFor = SortFor
        Me.Sort(AddressOf KeyFieldComparisor)

    End Sub

    Private Function KeyFieldComparisor(
        ByVal x As classKeyField,
        ByVal y As classKeyField) As Integer

        Try
            Select Case mySortFor
                Case EnumKeyFieldsSortFor.KEY
                    ' String.CompareTo is culture-sensitive and case-sensitive; a Nothing Key on x
                    ' throws, and the Catch then returns -1.
                    Return x.Key.CompareTo(y.Key)
                Case EnumKeyFieldsSortFor.FIELDTYPE
                    Return x.FieldType.CompareTo(y.FieldType)
            End Select
        Catch ex As Exception
            Return -1
        End Try

    End Function

    Public Function MatchcodeChecken(
                ByVal Matchcode As String) As Boolean
        Dim KeyField As classKeyField

        For Each KeyField In Me
            ' An exact, case-insensitive match, unlike the pattern tests in Search and ContainKey.
            If KeyField.Key = Matchcode Then Return True
        Next

        Return False

    End Function

    ''' <summary>
    ''' Returns True after the list is written, and False on any error while opening or writing the
    ''' file. Using disposes the writer even when Serialize throws.
    ''' </summary>
    Public Function XMLSerializeKeyFields(ByVal FileName As String) As Boolean

        Dim X2 As New Xml.Serialization.XmlSerializer(GetType(CollectionKeyFields))

        Try
            Using ObjectStreamWriter As New IO.StreamWriter(FileName)
                X2.Serialize(ObjectStreamWriter, Me)

                ObjectStreamWriter.Flush()
                ObjectStreamWriter.Dispose()
                ObjectStreamWriter.Close()
            End Using

        Catch ex As Exception
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Any failure, such as a missing file or bad XML, returns a new empty collection instead of
    ''' Nothing.
    ''' </summary>
    Public Shared Function XmlDeserializeKeyFields(ByVal FileName As String) As CollectionKeyFields

        Dim temp As CollectionKeyFields
        Try

            Dim X2 As New Xml.Serialization.XmlSerializer(GetType(CollectionKeyFields))
            Dim ObjectStreamReader As New IO.StreamReader(FileName)
            Try
                temp = CType(X2.Deserialize(ObjectStreamReader), CollectionKeyFields)
            Finally
                ObjectStreamReader.Dispose()
            End Try
            X2 = Nothing

            ObjectStreamReader.Close()
            ObjectStreamReader = Nothing

        Catch ex As Exception
            Dim myTemp As New CollectionKeyFields
            Return myTemp
        End Try

        Return temp

    End Function

    ''' <summary>
    ''' Builds a new collection from each item's own Clone, so the copy has its own list and its own
    ''' element objects, as far as classKeyField.Clone creates new ones.
    ''' </summary>
    Function Clone() As Object Implements System.ICloneable.Clone

        Dim clonedKeyFields As New CollectionKeyFields
        Dim myClone As classKeyField

        For Each keyFields As classKeyField In Me
            myClone = CType(keyFields.Clone, classKeyField)
            clonedKeyFields.Add(myClone)
        Next

        Return clonedKeyFields

    End Function

End Class
