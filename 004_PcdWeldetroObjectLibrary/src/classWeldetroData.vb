' Gathers part data, characteristics, key and catalog file objects, key field settings, study type
' and output interface settings, together with the current part, operator, trial and reference
' measurement indexes, into one object. XMLSerializeWeldetroData writes the whole object graph to
' a file and XmlDeserializeWeldetroData rebuilds it, so every type referenced here must also be
' usable by XmlSerializer.
Option Compare Text

<Serializable> Public Class classWeldetroData
    Protected locPartData As classPartData
    Protected locCharacteristicsData As CollectionCharacteristicsData

    Protected locKeyConfigFile As classKeyConfigFile
    Protected locCatalogFile As classCatalogFile
    Protected locKeyFieldSettings As CollectionKeyFields
    Protected locStudyType As classStudy.EnumStudyTypes
    Protected locInterfaceSettings As classWeldetroInterfaceSettings

    ''' <summary>
    ''' These indexes are plain integers that start at 0; nothing here checks them against the size
    ''' of the collections they refer to.
    ''' </summary>
    Protected iCurrentPart As Integer
    Protected iCurrentOperator As Integer
    Protected iCurrentTrial As Integer
    Protected iCurrentRefMeas As Integer

    Public Overridable Property PartData() As classPartData
        Get
            Return locPartData
        End Get
        Set(ByVal value As classPartData)
            locPartData = value
        End Set
    End Property

    Public Overridable Property CharacteristicsData() As CollectionCharacteristicsData
        Get
            Return locCharacteristicsData
        End Get
        Set(ByVal value As CollectionCharacteristicsData)
            locCharacteristicsData = value
        End Set
    End Property

    Public Overridable Property KeyConfigFile() As classKeyConfigFile
        Get
            Return locKeyConfigFile
        End Get
        Set(ByVal value As classKeyConfigFile)
            locKeyConfigFile = value
        End Set
    End Property
    Public Overridable Property CatalogFile() As classCatalogFile
        Get
            Return locCatalogFile
        End Get
        Set(ByVal value As classCatalogFile)
            locCatalogFile = value
        End Set
    End Property
    Public Overridable Property StudyType() As classStudy.EnumStudyTypes
        Get
            Return locStudyType
        End Get
        Set(ByVal value As classStudy.EnumStudyTypes)
            locStudyType = value
        End Set
    End Property
    Public Overridable Property InterfaceSettings() As classWeldetroInterfaceSettings
        Get
            Return locInterfaceSettings
        End Get
        Set(ByVal value As classWeldetroInterfaceSettings)
            locInterfaceSettings = value
        End Set

    End Property
    Public Overridable Property KeyFieldSettings() As CollectionKeyFields
        Get
            Return locKeyFieldSettings
        End Get
        Set(ByVal value As CollectionKeyFields)
            locKeyFieldSettings = value
        End Set
    End Property
    Public Overridable Property CurrentPart() As Integer
        Get
            Return iCurrentPart
        End Get
        Set(ByVal value As Integer)
            iCurrentPart = value
        End Set
    End Property
    Public Overridable Property CurrentOperator() As Integer
        Get
            Return iCurrentOperator
        End Get
        Set(ByVal value As Integer)
            iCurrentOperator = value
        End Set
    End Property
    Public Overridable Property CurrentTrial() As Integer
        Get
            Return iCurrentTrial
        End Get
        Set(ByVal value As Integer)
            iCurrentTrial = value
        End Set
    End Property
    Public Overridable Property CurrentRefMeas() As Integer
        Get
            Return iCurrentRefMeas
        End Get
        Set(ByVal value As Integer)
            iCurrentRefMeas = value
        End Set
    End Property

    ''' <summary>
    ''' Being read-only, this is skipped by XmlSerializer and never stored in the file; the count is
    ''' always taken from the characteristics collection when it is read.
    ''' </summary>
    Public ReadOnly Property OutputFileCount() As Integer
        Get
            If Me.locCharacteristicsData IsNot Nothing Then
                Return Me.locCharacteristicsData.NumberOfFiles
            Else
                ' Returning 0 when no characteristics are set lets callers loop over the output
                ' files without checking for Nothing.
                Return 0
            End If
        End Get
    End Property

    ' write this object as xml to disk
    Public Sub XMLSerializeWeldetroData(ByVal FileName As String)
        ' The serializer is built for exactly this type, so calling this on an instance of a
        ' derived class fails unless XmlSerializer has been told about that class.
        Dim x As System.Xml.Serialization.XmlSerializer = _
            New System.Xml.Serialization.XmlSerializer(GetType(classWeldetroData))
        ' Opening the writer with only a path overwrites an existing file of the same name.
        Dim objStreamWriter As System.IO.StreamWriter = _
          New System.IO.StreamWriter(FileName)

        ' Finally closes the file even when Serialize throws; the exception is not caught here and
        ' reaches the caller, possibly leaving a partly written file.
        Try
            x.Serialize(objStreamWriter, Me)
            objStreamWriter.Flush()
        Finally
            objStreamWriter.Close()
        End Try

        objStreamWriter = Nothing
    End Sub
    ' read xml from disk into object
    Public Shared Function XmlDeserializeWeldetroData(ByVal FileName As String) As classWeldetroData
        ' Any failure, such as a missing file, malformed XML or an unexpected root element, is
        ' passed on to the caller.
        Try
            Dim x As System.Xml.Serialization.XmlSerializer = _
                      New System.Xml.Serialization.XmlSerializer(GetType(classWeldetroData))
            ' If the file cannot be opened, the exception leaves before the inner Try, so there is
            ' no reader to close.
            Dim objStreamReader As New IO.StreamReader(FileName)
            Dim obj As Object = Nothing
            Try
                obj = x.Deserialize(objStreamReader)
            Finally
                ' The reader is released even when Deserialize throws, so a malformed file does
                ' not stay locked.
                objStreamReader.Dispose()
            End Try
            x = Nothing
            objStreamReader.Close()
            objStreamReader = Nothing

            ' Deserialize returns an instance of this type or throws, so the cast only turns the
            ' Object back into classWeldetroData.
            Return CType(obj, classWeldetroData)
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
