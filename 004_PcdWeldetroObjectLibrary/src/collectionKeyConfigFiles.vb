' Holds a list of key configuration file entries. The list supports lookup by file name and saving
' to or loading from XML through XmlSerializer. Failures in saving are shown to the user, while
' failures in loading give an empty list.
Option Compare Text
Option Explicit On
Option Strict On
Option Infer Off

imports pcdqdas_objectlibrary

''' <summary>
''' This class is used to  get fast access to collection of keyHeader object.
''' </summary>
<Serializable()>
Public Class collectionKeyConfigFiles

    Inherits List(Of classKeyConfigFile)


#Region "New"
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(
                    ByVal collection As ICollection(Of classKeyConfigFile))
        MyBase.New(collection)
    End Sub
#End Region


    Public Function Search(
                ByVal FileName As String) As classKeyConfigFile
        Dim myKeyHeader As classKeyConfigFile

        ' When no name matches, a new classKeyConfigFile is returned instead of Nothing.
        Search = New classKeyConfigFile


        For Each myKeyHeader In Me
            ' Both sides are upper-cased, so the match ignores case; for example, "keys.xml" finds
            ' "KEYS.XML".
            If myKeyHeader.KeyConfigFileName.ToUpper = FileName.ToUpper Then
                Search = myKeyHeader
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' Writes the whole list and closes the file in Finally. Any error appears in a message box and
    ''' does not reach the caller.
    ''' </summary>
    Public Sub XMLSerializeKeyConfigFiles(ByVal FileName As String)

        Try
            Dim objectStreamWriter As IO.StreamWriter
            Dim x2 As New Xml.Serialization.XmlSerializer(GetType(collectionKeyConfigFiles))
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
    ''' Any failure while opening or reading the file returns a new empty collection, so callers
    ''' cannot tell a missing file from an empty one.
    ''' </summary>
    Public Shared Function XmlDeserializeKeyConfigFiles(ByVal FileName As String) As collectionKeyConfigFiles


        Try
            Dim temp As collectionKeyConfigFiles
            Dim x2 As New Xml.Serialization.XmlSerializer(GetType(collectionKeyConfigFiles))
            Dim objectStreamReader As New IO.StreamReader(FileName)
            Try
                temp = CType(x2.Deserialize(objectStreamReader), collectionKeyConfigFiles)

            Finally
                objectStreamReader.Dispose()
            End Try
            objectStreamReader.Close()
            objectStreamReader = Nothing
            x2 = Nothing
            Return temp
        Catch ex As Exception
            Dim myTemp As New collectionKeyConfigFiles
            Return myTemp
        End Try

    End Function
End Class
