' Holds the options that control where and how output files are written: folder source, write
' mode, file type, attribute style, characteristic numbering, file-name rule switches, five name
' segments with a separator, and a counter width flag. The settings are saved to and loaded from
' XML with XmlSerializer. Unlike classWeldetroData, both file methods catch exceptions and show
' them in a message box, so a failed load returns a default object instead of throwing.
Option Compare Text

<Serializable> Public Class classWeldetroInterfaceSettings

    Protected eFolderSetting As EnumFolder
    Protected sDefaultFolder As String ' if don't use UI to specify folder

    Protected eWriteFileMode As EnumWriteFileMode
    Protected eAttribute As EnumAttribute
    Protected eCharacteristicNumber As EnumCharacteristicNumber

    Protected bInterfaceFileNameRule As Boolean
    Protected bGMFileNameRule As Boolean
    Protected bTraceFieldFileNameRule As Boolean
    ''' <summary>
    ''' Each of the five segments starts at Empty, the first member of EnumFileName, and keeps that
    ''' value unless set.
    ''' </summary>
    Protected eFileName1 As EnumFileName
    Protected eFileName2 As EnumFileName
    Protected eFileName3 As EnumFileName
    Protected eFileName4 As EnumFileName
    Protected eFileName5 As EnumFileName
    Protected eSeparator As EnumSeparator
    Protected eWeldetroFileType As EnumWeldetroFileType

    Protected bUse4DigitsCounter As Boolean

    Public Overridable Property FolderSetting() As EnumFolder
        Get
            Return eFolderSetting
        End Get
        Set(ByVal value As EnumFolder)
            eFolderSetting = value
        End Set
    End Property

    Public Overridable Property DefaultFolder() As String
        Get
            Return sDefaultFolder
        End Get
        Set(ByVal value As String)
            sDefaultFolder = value
        End Set
    End Property

    Public Overridable Property WriteFileMode() As EnumWriteFileMode
        Get
            Return eWriteFileMode
        End Get
        Set(ByVal value As EnumWriteFileMode)
            eWriteFileMode = value
        End Set
    End Property

    ''' <summary>
    ''' This setter is declared without ByVal; Visual Basic passes by value by default, so it
    ''' behaves like the other setters.
    ''' </summary>
    Public Overridable Property WeldetroFileType() As EnumWeldetroFileType
        Get
            Return eWeldetroFileType
        End Get
        Set(value As EnumWeldetroFileType)
            eWeldetroFileType = value
        End Set
    End Property

    Public Overridable Property Attribute() As EnumAttribute
        Get
            Return eAttribute
        End Get
        Set(ByVal value As EnumAttribute)
            eAttribute = value
        End Set
    End Property

    Public Overridable Property CharacteristicNumberRule() As EnumCharacteristicNumber
        Get
            Return eCharacteristicNumber
        End Get
        Set(ByVal value As EnumCharacteristicNumber)
            eCharacteristicNumber = value
        End Set
    End Property

    Public Overridable Property InterfaceFileNameRule() As Boolean
        Get
            Return bInterfaceFileNameRule
        End Get
        Set(ByVal value As Boolean)
            bInterfaceFileNameRule = value
        End Set
    End Property
    Public Overridable Property GMFileNameRule() As Boolean
        Get
            Return bGMFileNameRule
        End Get
        Set(ByVal value As Boolean)
            bGMFileNameRule = value
        End Set
    End Property
    Public Overridable Property TracefieldFileNameRule() As Boolean
        Get
            Return bTraceFieldFileNameRule
        End Get
        Set(ByVal value As Boolean)
            bTraceFieldFileNameRule = value
        End Set
    End Property
    ''' <summary>
    ''' The segment properties simply store the chosen enum value; nothing checks that segments are
    ''' distinct or that the non-Empty ones come first.
    ''' </summary>
    Public Overridable Property FileNameSegment1() As EnumFileName
        Get
            Return eFileName1
        End Get
        Set(ByVal value As EnumFileName)
            eFileName1 = value
        End Set
    End Property
    Public Overridable Property FileNameSegment2() As EnumFileName
        Get
            Return eFileName2
        End Get
        Set(ByVal value As EnumFileName)
            eFileName2 = value
        End Set
    End Property
    Public Overridable Property FileNameSegment3() As EnumFileName
        Get
            Return eFileName3
        End Get
        Set(ByVal value As EnumFileName)
            eFileName3 = value
        End Set
    End Property
    Public Overridable Property FileNameSegment4() As EnumFileName
        Get
            Return eFileName4
        End Get
        Set(ByVal value As EnumFileName)
            eFileName4 = value
        End Set
    End Property
    Public Overridable Property FileNameSegment5() As EnumFileName
        Get
            Return eFileName5
        End Get
        Set(ByVal value As EnumFileName)
            eFileName5 = value
        End Set
    End Property
    Public Overridable Property FileNameSeparator() As EnumSeparator
        Get
            Return eSeparator
        End Get
        Set(ByVal value As EnumSeparator)
            eSeparator = value
        End Set
    End Property
    Public Overridable Property Use4DigitsCounter() As Boolean
        Get
            Return bUse4DigitsCounter
        End Get
        Set(ByVal value As Boolean)
            bUse4DigitsCounter = value
        End Set
    End Property

    ''' <summary>
    ''' XmlSerializer stores enum values by member name, so renaming or removing a member stops
    ''' files that use it from loading, while reordering members changes only their numbers and not
    ''' the saved text.
    ''' </summary>
    Public Enum EnumFolder
        PartProgramFolder
        UserInterface
        DefaultFolder
        ScheduleFolder
        'QI_Runtime (006): the folder of the trace, no counterpart above
        TraceFolderLocation
    End Enum

    Public Enum EnumWriteFileMode
        Append
        CountUp
        OneFilePerMeasurement
        OneFilePerJob
    End Enum

    Public Enum EnumWeldetroFileType
        DFQ
        DFD_DFX
    End Enum

    Public Enum EnumAttribute
        A_255
        A_256
    End Enum

    Public Enum EnumCharacteristicNumber
        PcdId
        Counter
        GMNamingRule
    End Enum

    ''' <summary>
    ''' The trailing underscore in Date_ and Time_ is part of the member name and so also appears in
    ''' the saved XML.
    ''' </summary>
    Public Enum EnumFileName
        Empty
        PartName
        SerialNumber
        RevisionNumber
        Date_
        Time_
        'configurator (005): date and time formats with no counterpart above
        HH_MM
        MM
        MM_DD
        MM_DD_HH_MM_SS
    End Enum

    ''' <summary>
    ''' Empty is the first member, so a new settings object has no separator.
    ''' </summary>
    Public Enum EnumSeparator
        Empty
        OneHyphen
        TwoHyphens
        ThreeHyphens
        OneUnderline
        TwoUnderlines
        ThreeUnderlines
    End Enum

    ''' <summary>
    ''' Writes this object to FileName as XML, replacing any existing file. Any failure, from
    ''' opening the file to serializing, is shown in a message box and the method then returns
    ''' normally, so callers see no exception.
    ''' </summary>
    Public Sub XMLSerializeInterfaceSettings(ByVal FileName As String)
        Try
            Dim x As System.Xml.Serialization.XmlSerializer = _
                New System.Xml.Serialization.XmlSerializer(GetType(classWeldetroInterfaceSettings))
            Dim objStreamWriter As System.IO.StreamWriter = _
              New System.IO.StreamWriter(FileName)

            Try
                x.Serialize(objStreamWriter, Me)
                objStreamWriter.Flush()
            Finally
                ' Closing in Finally releases the file before the outer Catch shows the message.
                objStreamWriter.Close()
            End Try

            objStreamWriter = Nothing

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ' read xml from disk into object
    Public Shared Function XmlDeserializeInterfaceSettings(ByVal FileName As String) As classWeldetroInterfaceSettings
        ' Reads settings from FileName; the root element of the file must match this class, or
        ' deserialization fails and control goes to the Catch below.
        Try
            Dim x As System.Xml.Serialization.XmlSerializer = _
                      New System.Xml.Serialization.XmlSerializer(GetType(classWeldetroInterfaceSettings))
            Dim objStreamReader As New IO.StreamReader(FileName)
            Dim obj As Object = Nothing
            Try
                obj = x.Deserialize(objStreamReader)
            Finally
                ' The reader is closed even when Deserialize throws, so the file is not left
                ' locked while the message box is shown.
                objStreamReader.Close()
            End Try
            x = Nothing
            objStreamReader = Nothing
            Return CType(obj, classWeldetroInterfaceSettings)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            ' A failed load yields a new object with every default: PartProgramFolder, Append,
            ' DFQ, A_255, PcdId, Empty for all segments and the separator, False for all four
            ' flags, and Nothing for DefaultFolder.
            Dim oInterfaceSettings As New classWeldetroInterfaceSettings
            Return oInterfaceSettings
        End Try
    End Function
End Class
