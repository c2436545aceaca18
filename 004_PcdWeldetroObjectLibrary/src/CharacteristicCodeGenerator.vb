' Parses and rebuilds ten-character characteristic codes made of five fixed slots: a feature
' letter, a four-character feature number, a two-character characteristic type, a process-step
' character and a two-character measurement location, with underscores marking blank slots. Each
' public Get function reads one slot by fixed offset and returns -1 or an empty string when the
' slot is unknown or the code is too short. UpdateCharacteristicType chains them, storing every
' slot in the private fields and filling in the type only when it is blank.
' CreateCharacteristicCode then reassembles those fields.
Option Compare Text
Option Explicit On
Option Infer Off

Public Class CharacteristicCodeGenerator
#Region "Private Fields"
    ''' <summary>
    ''' The -1 defaults mean "not set"; CreateCharacteristicCode writes underscores for any slot
    ''' still at -1 or empty.
    ''' </summary>
    Private m_Feature As FeatureEnum = -1
    Private m_FeatureNumber As String = String.Empty
    Private m_CharacteristicType As CharacteristicTypeEnum = -1
    Private m_ProcessStep As ProcessStepEnum = -1
    Private m_MeasurementLocation As String = String.Empty
    Private m_OriginalCharacteristicTypeString As String = "__" 'Two underscores represent an empty characteristic type
#End Region


#Region "Characteristic Code Parse Functions"
    ''' <summary>
    ''' Reads character 0. An empty string makes Substring throw, and an unlisted letter returns -1.
    ''' </summary>
    Public Function GetFeature(ByVal CharCode As String) As FeatureEnum

        Dim Feature As FeatureEnum = -1
        Dim FeatureLetter As String

        FeatureLetter = CharCode.Substring(0, 1).ToUpper
        Select Case FeatureLetter
            Case "C" : Feature = FeatureEnum.C
            Case "D" : Feature = FeatureEnum.D
            Case "G" : Feature = FeatureEnum.G
            Case "H" : Feature = FeatureEnum.H
            Case "S" : Feature = FeatureEnum.S
            Case "P" : Feature = FeatureEnum.P
            Case "Q" : Feature = FeatureEnum.Q
            Case "V" : Feature = FeatureEnum.V
        End Select

        Return Feature
    End Function
    ''' <summary>
    ''' Returns characters 1 to 4 only when the code is at least ten characters long, otherwise an
    ''' empty string.
    ''' </summary>
    Public Function GetFeatureCode(ByVal CharCode As String) As String

        Dim FeatureNumber As String = String.Empty

        If CharCode.Length >= 10 Then
            FeatureNumber = CharCode.Substring(1, 4)
        End If

        Return FeatureNumber
    End Function
    ''' <summary>
    ''' Needs at least seven characters, or Substring throws.
    ''' </summary>
    Public Function EmptyCharacteristicType(ByVal CharCode As String) As Boolean
        Dim CharTypeString As String
        CharTypeString = CharCode.Substring(5, 2).ToUpper

        Return (CharTypeString = "__")

    End Function
    ''' <summary>
    ''' AS is a VB keyword, so the enum member is _AS and has to be matched by hand; "__" keeps -1
    ''' so callers can tell a blank type from a set one.
    ''' </summary>
    Public Function GetCharacteristicType(ByVal CharCode As String) As CharacteristicTypeEnum

        Dim CharacteristicType As CharacteristicTypeEnum = -1
        Dim CharTypeString As String

        CharTypeString = CharCode.Substring(5, 2).ToUpper
        Select Case CharTypeString
            Case "AS" : CharacteristicType = CharacteristicTypeEnum._AS
            Case "__" 'Empty characteristic type
            Case Else
                ' Enum.IsDefined with a string matches member names case-sensitively, so only
                ' upper-case names pass after ToUpper.
                If Not [Enum].IsDefined(GetType(CharacteristicTypeEnum), CharTypeString) OrElse Not CharacteristicTypeEnum.TryParse(CharTypeString, CharacteristicType) Then
                    CharacteristicType = -1 'Invalid characteristic type
                End If
        End Select

        Return CharacteristicType
    End Function
    ''' <summary>
    ''' Digits map to _1 and _2 because enum names cannot start with a digit.
    ''' </summary>
    Public Function GetProcessStep(ByVal CharCode As String) As ProcessStepEnum

        Dim ProcessStep As ProcessStepEnum = -1
        Dim ProcessStepNumber As String

        ProcessStepNumber = CharCode.Substring(7, 1).ToUpper

        Select Case ProcessStepNumber
            Case "1" : ProcessStep = ProcessStepEnum._1
            Case "2" : ProcessStep = ProcessStepEnum._2
            Case "F" : ProcessStep = ProcessStepEnum.F
            Case "P" : ProcessStep = ProcessStepEnum.P
            Case "T" : ProcessStep = ProcessStepEnum.T
        End Select

        Return ProcessStep
    End Function 'GetProcessStep
    Public Function GetMeasurementLocation(ByVal CharCode As String) As String

        Dim strMeasurementLocation As String = String.Empty

        If CharCode.Length >= 10 Then
            strMeasurementLocation = CharCode.Substring(8, 2).ToUpper
        End If

        Return strMeasurementLocation
    End Function
#End Region

    ''' <summary>
    ''' Concatenates the slots in code order, padding each unset slot with underscores so every slot
    ''' keeps its width.
    ''' </summary>
    Private Function CreateCharacteristicCode() As String
        Dim strCharCode As String = String.Empty
        'Standard Feature Characteristic Code Field 1
        If m_Feature <> -1 Then
            strCharCode += m_Feature.ToString
        Else
            strCharCode += "_"
        End If
        'Standard Feature Characteristic Code Field 2
        If m_FeatureNumber <> String.Empty Then
            strCharCode += m_FeatureNumber
        Else
            strCharCode += "____"
        End If
        'Standard Feature Characteristic Code Field 3
        If m_CharacteristicType <> -1 Then
            ' ToString on _AS, _1 or _2 would keep the leading underscore and shift the code, so
            ' these members are written out literally.
            If m_CharacteristicType <> CharacteristicTypeEnum._AS Then
                strCharCode += m_CharacteristicType.ToString
            Else
                strCharCode += "AS"
            End If
        Else
            ' An unrecognised type is written back exactly as it was read, so it is not turned
            ' into underscores.
            strCharCode += m_OriginalCharacteristicTypeString
        End If
        'Standard Feature Characteristic Code Field 4
        If m_ProcessStep <> -1 Then
            If m_ProcessStep <> ProcessStepEnum._1 Then
                If m_ProcessStep <> ProcessStepEnum._2 Then
                    strCharCode += m_ProcessStep.ToString
                Else
                    strCharCode += "2"
                End If
            Else
                strCharCode += "1"
            End If
        Else
            strCharCode += "_"
        End If
        'Standard Feature Characteristic Code Field 5
        If m_MeasurementLocation <> String.Empty Then
            strCharCode += m_MeasurementLocation.ToString
        Else
            strCharCode += "__"
        End If

        Return strCharCode
    End Function
    ''' <summary>
    ''' Rewrites CharCode in place and leaves an empty string when it cannot be parsed. For example,
    ''' "H0012__1AB" with _AS becomes "H0012AS1AB", and "H0012AS1AB" stays unchanged whatever
    ''' CharType is.
    ''' </summary>
    Public Sub UpdateCharacteristicType(ByRef CharCode As String, ByVal CharType As CharacteristicTypeEnum)
        If CharCode.Length < 10 Then
            CharCode = String.Empty
            Exit Sub
        End If

        ' Anything after the tenth character is dropped before parsing.
        CharCode = CharCode.Substring(0, 10)

        m_Feature = GetFeature(CharCode)
        m_FeatureNumber = GetFeatureCode(CharCode)
        m_CharacteristicType = GetCharacteristicType(CharCode)
        m_OriginalCharacteristicTypeString = CharCode.Substring(5, 2).ToUpper
        ' The CharType argument only fills a blank type slot and never overwrites an existing one.
        If EmptyCharacteristicType(CharCode) Then
            m_CharacteristicType = CharType
        End If
        m_ProcessStep = GetProcessStep(CharCode)
        m_MeasurementLocation = GetMeasurementLocation(CharCode)

        ' After truncation the number and location slots are always present, so only an unknown
        ' feature letter or process step empties the result.
        If m_Feature = -1 Or m_FeatureNumber = String.Empty Or m_ProcessStep = -1 Or m_MeasurementLocation = String.Empty Then
            CharCode = String.Empty
        Else
            CharCode = CreateCharacteristicCode()
        End If

    End Sub

    ''' <summary>
    ''' Uses the same letters as GetFeature; any other letter gives an empty description.
    ''' </summary>
    Public Function GetFeatureDescription(ByVal CharCode As String) As String
        Dim strDescription As String = String.Empty
        Dim FeatureLetter As String

        FeatureLetter = CharCode.Substring(0, 1).ToUpper
        Select Case FeatureLetter
            Case "C" : strDescription = "Counter Bore"
            Case "D" : strDescription = "Datum"
            Case "G" : strDescription = "Guide"
            Case "H" : strDescription = "Hole"
            Case "S" : strDescription = "Surface"
            Case "P" : strDescription = "Pattern"
            Case "Q" : strDescription = "Qualification"
            Case "V" : strDescription = "Valve Seat"
        End Select

        Return strDescription

    End Function

End Class
