' Groups the per-study key settings, K2202 as a plain string and K2205, K2213, K2220, K2221 and
' K2222 each as a classKeyValues, and saves or loads the whole set as XML. XmlSerializer works
' through the public read-write properties. So exactly those six values reach the file, and a
' loaded object comes back with them filled in.
Imports Microsoft.VisualBasic

Imports System.Xml.Serialization
Imports System.IO


<Serializable()> _
Public Class classStudyKeySettings

#Region "Declarations"

    Protected sK2202 As String
    Protected cK2205 As classKeyValues
    Protected cK2213 As classKeyValues
    Protected cK2220 As classKeyValues
    Protected cK2221 As classKeyValues
    Protected cK2222 As classKeyValues

#End Region
#Region "Constructor"

    ''' <summary>
    ''' Needed by XmlSerializer, which creates the object through it before setting properties; all
    ''' six values start as Nothing.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal K2202 As String, ByVal K2205 As classKeyValues, ByVal K2213 As classKeyValues, ByVal K2220 As classKeyValues, ByVal K2221 As classKeyValues, ByVal K2222 As classKeyValues)
        Me.sK2202 = K2202
        Me.cK2205 = K2205
        Me.cK2213 = K2213
        Me.cK2220 = K2220
        Me.cK2221 = K2221
        Me.cK2222 = K2222
    End Sub

#End Region
#Region "Properties"

    Public Overridable Property K2202() As String
        Get
            Return sK2202
        End Get
        Set(ByVal Value As String)
            sK2202 = Value
        End Set
    End Property

    Public Overridable Property K2205() As classKeyValues
        Get
            Return cK2205
        End Get
        Set(ByVal Value As classKeyValues)
            cK2205 = Value
        End Set
    End Property
    Public Overridable Property K2213() As classKeyValues
        Get
            Return cK2213
        End Get
        Set(ByVal Value As classKeyValues)
            cK2213 = Value
        End Set
    End Property
    Public Overridable Property K2220() As classKeyValues
        Get
            Return cK2220
        End Get
        Set(ByVal Value As classKeyValues)
            cK2220 = Value
        End Set
    End Property
    Public Overridable Property K2221() As classKeyValues
        Get
            Return cK2221
        End Get
        Set(ByVal Value As classKeyValues)
            cK2221 = Value
        End Set
    End Property
    Public Overridable Property K2222() As classKeyValues
        Get
            Return cK2222
        End Get
        Set(ByVal Value As classKeyValues)
            cK2222 = Value
        End Set
    End Property

#End Region
#Region "Methoden"

    ''' <summary>
    ''' Creates or overwrites FileName. The Finally closes the writer even when Serialize throws,
    ''' but the exception still reaches the caller, unlike in the load method.
    ''' </summary>
    Public Sub XMLSerializeWeldetroData(ByVal FileName As String)

        Dim xmlser As New XmlSerializer(GetType(classStudyKeySettings))
        Dim writer As New StreamWriter(FileName)

        Try
            xmlser.Serialize(writer, Me)
            writer.Flush()
        Finally
            writer.Close()
        End Try
        writer = Nothing

    End Sub

    ''' <summary>
    ''' Deserialize the classStudyKeySettings
    ''' </summary>
    ''' <param name="FileName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function XmlDeserializeStudyKeySettings(ByVal FileName As String) As classStudyKeySettings

        ' Any failure, such as a missing file or XML that does not describe this class, yields a
        ' new instance whose six properties are Nothing. Callers cannot tell a failed load from
        ' settings that were never set.
        Try
            Dim xmlSer As New XmlSerializer(GetType(classStudyKeySettings))

            Dim reader As New StreamReader(FileName)
            Dim tmpObj As Object = Nothing
            Try
                tmpObj = xmlSer.Deserialize(reader)
            Finally
                reader.Dispose()
            End Try
            xmlSer = Nothing
            reader.Close()
            reader = Nothing

            ' The cast matches the type the serializer was built for.
            Return DirectCast(tmpObj, classStudyKeySettings)
        Catch ex As Exception
            Return New classStudyKeySettings
        End Try

    End Function

#End Region
End Class
